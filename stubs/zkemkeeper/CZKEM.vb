' Stand-in for the device SDK zkemkeeper (COM), which can't be had here: a plain time clock.
' The device's state is a text file named after its address in the current folder
' (<ip>-<port>.txt for TCP/IP, COM<port>.txt for serial); without it there is no device and
' Connect_* fails. One "name=value" a line: options and readings (DSM, PINWidth, Platform,
' SerialNumber, Firmware, StrInfo1 for the manufacture date, Status<n> for capacities and face
' counts, CommPwd), and the records, tab-separated:
'   user=<id>  <name>  <password>  <privilege>  <enabled>  <card>
'   tmp=<id>  <finger>  <flag>  <template>
'   log=<id>  <verify mode>  <in/out>  <yyyy-MM-dd HH:mm:ss>  <work code>
' Every call reads that file and every change writes it back.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq

Namespace zkemkeeper

    Public Interface CZKEM
        Function GetSDKVersion(ByRef versao As String) As Boolean
        Function SetCommPassword(senha As Integer) As Boolean
        Function Connect_Net(ip As String, porta As Integer) As Boolean
        Function Connect_Com(porta As Integer, maquina As Integer, velocidade As Integer) As Boolean
        Sub Disconnect()
        Function EnableDevice(maquina As Integer, habilitado As Boolean) As Boolean
        Function GetSysOption(maquina As Integer, opcao As String, ByRef valor As String) As Boolean
        Function SetSysOption(maquina As Integer, opcao As String, valor As String) As Boolean
        Function SetDeviceCommPwd(maquina As Integer, senha As Integer) As Boolean
        Function RestartDevice(maquina As Integer) As Boolean
        ReadOnly Property PINWidth As Integer
        Function GetDeviceStatus(maquina As Integer, status As Integer, ByRef valor As Integer) As Boolean
        Function GetDeviceStrInfo(maquina As Integer, informacao As Integer, ByRef valor As String) As Boolean
        Function GetSerialNumber(maquina As Integer, ByRef valor As String) As Boolean
        Function GetFirmwareVersion(maquina As Integer, ByRef valor As String) As Boolean
        Function GetPlatform(maquina As Integer, ByRef valor As String) As Boolean
        Function SetDeviceTime(maquina As Integer) As Boolean
        Function SetStrCardNumber(cartao As String) As Boolean
        Function SetUserInfo(maquina As Integer, id As Integer, nome As String, senha As String, privilegio As Integer, habilitado As Boolean) As Boolean
        Function SSR_SetUserInfo(maquina As Integer, id As String, nome As String, senha As String, privilegio As Integer, habilitado As Boolean) As Boolean
        Function ReadAllUserID(maquina As Integer) As Boolean
        Function GetAllUserInfo(maquina As Integer, ByRef id As Integer, ByRef nome As String, ByRef senha As String, ByRef privilegio As Integer, ByRef habilitado As Boolean) As Boolean
        Function SSR_GetAllUserInfo(maquina As Integer, ByRef id As String, ByRef nome As String, ByRef senha As String, ByRef privilegio As Integer, ByRef habilitado As Boolean) As Boolean
        Function ReadAllGLogData(maquina As Integer) As Boolean
        Function GetGeneralLogDataStr(maquina As Integer, ByRef id As Integer, ByRef verificacao As Integer, ByRef entradaSaida As Integer, ByRef dataHora As String) As Boolean
        Function SSR_GetGeneralLogData(maquina As Integer, ByRef id As String, ByRef verificacao As Integer, ByRef entradaSaida As Integer, ByRef ano As Integer, ByRef mes As Integer, ByRef dia As Integer, ByRef hora As Integer, ByRef minuto As Integer, ByRef segundo As Integer, ByRef codigoTrabalho As Integer) As Boolean
        Function ClearGLog(maquina As Integer) As Boolean
        Function ReadAllTemplate(maquina As Integer) As Boolean
        Function GetUserTmpExStr(maquina As Integer, id As String, dedo As Integer, ByRef flag As Integer, ByRef template As String, ByRef tamanho As Integer) As Boolean
        Function SetUserTmpExStr(maquina As Integer, id As String, dedo As Integer, flag As Integer, template As String) As Boolean
        Function DelUserTmp(maquina As Integer, id As Integer, dedo As Integer) As Boolean
        Function SSR_DelUserTmp(maquina As Integer, id As String, dedo As Integer) As Boolean
        Function ClearData(maquina As Integer, tipoDados As Integer) As Boolean
        Function RefreshData(maquina As Integer) As Boolean
    End Interface

    Public Class CZKEMClass
        Implements CZKEM

        ' GetSDKVersion answers this variable's value when it is set, so a run can try another version.
        Public Const VARIAVEL_VERSAO As String = "ZKEMKEEPER_VERSAO"

        Private _arquivo As String
        Private _senha As Integer
        Private _cartao As String = ""
        Private _cursorUsuarios As Integer
        Private _cursorRegistros As Integer

        Public Function GetSDKVersion(ByRef versao As String) As Boolean Implements CZKEM.GetSDKVersion
            versao = Environment.GetEnvironmentVariable(VARIAVEL_VERSAO)
            If String.IsNullOrEmpty(versao) Then versao = GetType(CZKEMClass).Assembly.GetName().Version.ToString()
            Return True
        End Function

        Public Function SetCommPassword(senha As Integer) As Boolean Implements CZKEM.SetCommPassword
            _senha = senha
            Return True
        End Function

        Public Function Connect_Net(ip As String, porta As Integer) As Boolean Implements CZKEM.Connect_Net
            Return Conectar(ip & "-" & porta & ".txt")
        End Function

        ''' <summary>
        ''' The machine number and baud rate are ignored here, whereas the real SDK uses them to
        ''' reach the device over the serial line; only the port number picks the state file.
        ''' </summary>
        Public Function Connect_Com(porta As Integer, maquina As Integer, velocidade As Integer) As Boolean Implements CZKEM.Connect_Com
            Return Conectar("COM" & porta & ".txt")
        End Function

        Private Function Conectar(arquivo As String) As Boolean
            _arquivo = Nothing
            If Not File.Exists(arquivo) OrElse CInt(Valor(Ler(arquivo), "CommPwd", "0")) <> _senha Then Return False
            _arquivo = arquivo
            Return True
        End Function

        Public Sub Disconnect() Implements CZKEM.Disconnect
            _arquivo = Nothing
        End Sub

        Public Function EnableDevice(maquina As Integer, habilitado As Boolean) As Boolean Implements CZKEM.EnableDevice
            Return Alterar("Enabled", habilitado.ToString())
        End Function

        Public Function GetSysOption(maquina As Integer, opcao As String, ByRef valor As String) As Boolean Implements CZKEM.GetSysOption
            Return Consultar(opcao, valor)
        End Function

        Public Function SetSysOption(maquina As Integer, opcao As String, valor As String) As Boolean Implements CZKEM.SetSysOption
            Return Alterar(opcao, valor)
        End Function

        Public Function SetDeviceCommPwd(maquina As Integer, senha As Integer) As Boolean Implements CZKEM.SetDeviceCommPwd
            Return Alterar("CommPwd", senha.ToString())
        End Function

        ''' <summary>
        ''' Here a restart only adds one to the Restarts count in the file and the connection stays
        ''' open, while a real device reboots and drops the connection.
        ''' </summary>
        Public Function RestartDevice(maquina As Integer) As Boolean Implements CZKEM.RestartDevice
            Dim reinicios As String = "0"
            Consultar("Restarts", reinicios)
            Return Alterar("Restarts", (CInt(reinicios) + 1).ToString())
        End Function

        Public ReadOnly Property PINWidth As Integer Implements CZKEM.PINWidth
            Get
                Dim valor As String = Nothing
                If Not Consultar("PINWidth", valor) Then Return 0
                Return CInt(valor)
            End Get
        End Property

        Public Function GetDeviceStatus(maquina As Integer, status As Integer, ByRef valor As Integer) As Boolean Implements CZKEM.GetDeviceStatus
            If _arquivo Is Nothing Then Return False
            Select Case status
                Case 2
                    valor = Registros("user").Count
                Case 3
                    valor = Registros("tmp").Count
                Case Else
                    Dim texto As String = Nothing
                    If Not Consultar("Status" & status, texto) Then Return False
                    valor = CInt(texto)
            End Select
            Return True
        End Function

        Public Function GetDeviceStrInfo(maquina As Integer, informacao As Integer, ByRef valor As String) As Boolean Implements CZKEM.GetDeviceStrInfo
            Return Consultar("StrInfo" & informacao, valor)
        End Function

        Public Function GetSerialNumber(maquina As Integer, ByRef valor As String) As Boolean Implements CZKEM.GetSerialNumber
            Return Consultar("SerialNumber", valor)
        End Function

        Public Function GetFirmwareVersion(maquina As Integer, ByRef valor As String) As Boolean Implements CZKEM.GetFirmwareVersion
            Return Consultar("Firmware", valor)
        End Function

        Public Function GetPlatform(maquina As Integer, ByRef valor As String) As Boolean Implements CZKEM.GetPlatform
            Return Consultar("Platform", valor)
        End Function

        Public Function SetDeviceTime(maquina As Integer) As Boolean Implements CZKEM.SetDeviceTime
            Return Alterar("DeviceTime", Now.ToString("yyyy-MM-dd HH:mm:ss"))
        End Function

        Public Function SetStrCardNumber(cartao As String) As Boolean Implements CZKEM.SetStrCardNumber
            _cartao = cartao
            Return True
        End Function

        Public Function SetUserInfo(maquina As Integer, id As Integer, nome As String, senha As String, privilegio As Integer, habilitado As Boolean) As Boolean Implements CZKEM.SetUserInfo
            Return SSR_SetUserInfo(maquina, id.ToString(), nome, senha, privilegio, habilitado)
        End Function

        Public Function SSR_SetUserInfo(maquina As Integer, id As String, nome As String, senha As String, privilegio As Integer, habilitado As Boolean) As Boolean Implements CZKEM.SSR_SetUserInfo
            Return Substituir("user=" & id & vbTab, "user=" & String.Join(vbTab, id, nome, senha, privilegio, habilitado, _cartao))
        End Function

        ''' <summary>
        ''' The real call reads every user into the PC's memory; here it only rewinds the cursor,
        ''' and each SSR_GetAllUserInfo call reads the file again, so users written in between are
        ''' seen.
        ''' </summary>
        Public Function ReadAllUserID(maquina As Integer) As Boolean Implements CZKEM.ReadAllUserID
            _cursorUsuarios = 0
            Return _arquivo IsNot Nothing
        End Function

        Public Function GetAllUserInfo(maquina As Integer, ByRef id As Integer, ByRef nome As String, ByRef senha As String, ByRef privilegio As Integer, ByRef habilitado As Boolean) As Boolean Implements CZKEM.GetAllUserInfo
            Dim texto As String = Nothing
            If Not SSR_GetAllUserInfo(maquina, texto, nome, senha, privilegio, habilitado) Then Return False
            id = CInt(texto)
            Return True
        End Function

        Public Function SSR_GetAllUserInfo(maquina As Integer, ByRef id As String, ByRef nome As String, ByRef senha As String, ByRef privilegio As Integer, ByRef habilitado As Boolean) As Boolean Implements CZKEM.SSR_GetAllUserInfo
            If _arquivo Is Nothing Then Return False
            Dim usuarios = Registros("user")
            If _cursorUsuarios >= usuarios.Count Then Return False
            Dim campos = usuarios(_cursorUsuarios)
            _cursorUsuarios += 1
            id = campos(0) : nome = campos(1) : senha = campos(2) : privilegio = CInt(campos(3)) : habilitado = CBool(campos(4))
            Return True
        End Function

        ''' <summary>
        ''' As with ReadAllUserID, the real call reads the attendance records into the PC's memory,
        ''' while here it only rewinds the cursor and ProximoRegistro reads the file again on every
        ''' call.
        ''' </summary>
        Public Function ReadAllGLogData(maquina As Integer) As Boolean Implements CZKEM.ReadAllGLogData
            _cursorRegistros = 0
            Return _arquivo IsNot Nothing
        End Function

        Public Function GetGeneralLogDataStr(maquina As Integer, ByRef id As Integer, ByRef verificacao As Integer, ByRef entradaSaida As Integer, ByRef dataHora As String) As Boolean Implements CZKEM.GetGeneralLogDataStr
            Dim campos = ProximoRegistro()
            If campos Is Nothing Then Return False
            id = CInt(campos(0)) : verificacao = CInt(campos(1)) : entradaSaida = CInt(campos(2)) : dataHora = campos(3)
            Return True
        End Function

        Public Function SSR_GetGeneralLogData(maquina As Integer, ByRef id As String, ByRef verificacao As Integer, ByRef entradaSaida As Integer, ByRef ano As Integer, ByRef mes As Integer, ByRef dia As Integer, ByRef hora As Integer, ByRef minuto As Integer, ByRef segundo As Integer, ByRef codigoTrabalho As Integer) As Boolean Implements CZKEM.SSR_GetGeneralLogData
            Dim campos = ProximoRegistro()
            If campos Is Nothing Then Return False
            Dim momento = Date.ParseExact(campos(3), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            id = campos(0) : verificacao = CInt(campos(1)) : entradaSaida = CInt(campos(2))
            ano = momento.Year : mes = momento.Month : dia = momento.Day
            hora = momento.Hour : minuto = momento.Minute : segundo = momento.Second
            codigoTrabalho = CInt(campos(4))
            Return True
        End Function

        Private Function ProximoRegistro() As String()
            If _arquivo Is Nothing Then Return Nothing
            Dim registrosLog = Registros("log")
            If _cursorRegistros >= registrosLog.Count Then Return Nothing
            _cursorRegistros += 1
            Return registrosLog(_cursorRegistros - 1)
        End Function

        Public Function ClearGLog(maquina As Integer) As Boolean Implements CZKEM.ClearGLog
            Remover(Function(l) l.StartsWith("log="))
            Return _arquivo IsNot Nothing
        End Function

        ''' <summary>
        ''' Nothing is loaded here, unlike the real call, which reads every template into the PC's
        ''' memory; GetUserTmpExStr reads the file itself on each call instead.
        ''' </summary>
        Public Function ReadAllTemplate(maquina As Integer) As Boolean Implements CZKEM.ReadAllTemplate
            Return _arquivo IsNot Nothing
        End Function

        Public Function GetUserTmpExStr(maquina As Integer, id As String, dedo As Integer, ByRef flag As Integer, ByRef template As String, ByRef tamanho As Integer) As Boolean Implements CZKEM.GetUserTmpExStr
            If _arquivo Is Nothing Then Return False
            Dim campos = Registros("tmp").FirstOrDefault(Function(c) c(0) = id AndAlso c(1) = dedo.ToString())
            If campos Is Nothing Then Return False
            flag = CInt(campos(2)) : template = campos(3) : tamanho = template.Length
            Return True
        End Function

        Public Function SetUserTmpExStr(maquina As Integer, id As String, dedo As Integer, flag As Integer, template As String) As Boolean Implements CZKEM.SetUserTmpExStr
            Return Substituir("tmp=" & id & vbTab & dedo & vbTab, "tmp=" & String.Join(vbTab, id, dedo, flag, template))
        End Function

        Public Function DelUserTmp(maquina As Integer, id As Integer, dedo As Integer) As Boolean Implements CZKEM.DelUserTmp
            Return SSR_DelUserTmp(maquina, id.ToString(), dedo)
        End Function

        Public Function SSR_DelUserTmp(maquina As Integer, id As String, dedo As Integer) As Boolean Implements CZKEM.SSR_DelUserTmp
            Return Remover(Function(l) l.StartsWith("tmp=" & id & vbTab & dedo & vbTab))
        End Function

        ' Data kinds: 1 the attendance log, 2 the fingerprint templates, 5 the users.
        Public Function ClearData(maquina As Integer, tipoDados As Integer) As Boolean Implements CZKEM.ClearData
            Dim prefixos As New Dictionary(Of Integer, String) From {{1, "log="}, {2, "tmp="}, {5, "user="}}
            If Not prefixos.ContainsKey(tipoDados) Then Return False
            Remover(Function(l) l.StartsWith(prefixos(tipoDados)))
            Return _arquivo IsNot Nothing
        End Function

        ''' <summary>
        ''' The real call makes the device refresh its data after changes; here nothing happens,
        ''' because each change made through this class is already written to the file, and only the
        ''' connection state is returned.
        ''' </summary>
        Public Function RefreshData(maquina As Integer) As Boolean Implements CZKEM.RefreshData
            Return _arquivo IsNot Nothing
        End Function

        Private Shared Function Ler(arquivo As String) As List(Of String)
            Return File.ReadAllLines(arquivo).ToList()
        End Function

        Private Shared Function Valor(linhas As List(Of String), nome As String, padrao As String) As String
            Dim linha = linhas.FirstOrDefault(Function(l) l.StartsWith(nome & "="))
            Return If(linha Is Nothing, padrao, linha.Substring(nome.Length + 1))
        End Function

        Private Function Consultar(nome As String, ByRef valor As String) As Boolean
            If _arquivo Is Nothing Then Return False
            Dim texto = CZKEMClass.Valor(Ler(_arquivo), nome, Nothing)
            If texto Is Nothing Then Return False
            valor = texto
            Return True
        End Function

        Private Function Alterar(nome As String, valor As String) As Boolean
            Return Substituir(nome & "=", nome & "=" & valor)
        End Function

        ' The line that starts with the prefix, if any, gives way to the new one.
        Private Function Substituir(prefixo As String, linha As String) As Boolean
            If _arquivo Is Nothing Then Return False
            Dim linhas = Ler(_arquivo).Where(Function(l) Not l.StartsWith(prefixo)).ToList()
            linhas.Add(linha)
            File.WriteAllLines(_arquivo, linhas)
            Return True
        End Function

        ' True when at least one line went.
        Private Function Remover(criterio As Func(Of String, Boolean)) As Boolean
            If _arquivo Is Nothing Then Return False
            Dim linhas = Ler(_arquivo)
            Dim restantes = linhas.Where(Function(l) Not criterio(l)).ToList()
            File.WriteAllLines(_arquivo, restantes)
            Return restantes.Count < linhas.Count
        End Function

        Private Function Registros(tipo As String) As List(Of String())
            Return Ler(_arquivo).Where(Function(l) l.StartsWith(tipo & "=")).Select(Function(l) l.Substring(tipo.Length + 1).Split(CChar(vbTab))).ToList()
        End Function

    End Class

End Namespace
