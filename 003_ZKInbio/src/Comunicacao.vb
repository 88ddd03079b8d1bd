' Drives a door access controller through the native plcommpro.dll over TCP. It reads and writes
' door settings, sets the clock, and sends people, timezones and fingerprint templates. It also
' reads and deletes templates, and pulls offline access records into a list and a text file.
' Device operations parse the backslash-separated config string into m_dadosConfiguracoes, and
' most first call RecebeConfiguracoes to refresh it from the device and rewrite the config. They
' then open a connection with Conectar, exchange comma- or tab-separated text, and close it in a
' Finally through Desconectar. The handle, the parsed settings, the offline list and the list of
' templates read are instance state shared across calls, so one instance serves one operation at a
' time.
Imports Secullum.ControlsNet
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Public Class Comunicacao

#Region " Enums "

    ''' <summary>
    ''' Verification codes read from a transaction record; RetornarTipoPeriferico maps them onto
    ''' TiposPerifericos. The four shared kinds have the same numbers as in Porta.TipoVerificacao.
    ''' </summary>
    Public Enum TipoPerifericoEquipamento
        Biometria = 1
        Senha = 3
        Cartao = 4
        CartaoSenha = 11
        Outro = 200
    End Enum

    ''' <summary>
    ''' Class of a transaction event code, chosen by VerificarTipoAcessoOffline; only Liberado
    ''' events become offline records.
    ''' </summary>
    Private Enum TipoAcessoOffline
        Liberado = 0
        Negado = 1
        NaoUtilizado = 2
    End Enum

    ''' <summary>
    ''' Kind of offline event stored in stuDADOSOFFLINE.TipoEvento; records read in this class
    ''' always get RegistroOffline.
    ''' </summary>
    Public Enum TiposEventoRegsOffline As Byte
        RegistroOffline = 0
        Botoeira = 1
        ConfirmacaoOnline = 2
    End Enum

    ''' <summary>
    ''' Reader kind stored in stuDADOSOFFLINE.TipoPeriferico, filled from the verification code by
    ''' RetornarTipoPeriferico.
    ''' </summary>
    Public Enum TiposPerifericos As Byte
        NaoInformado = 0
        Teclado = 1
        Barras = 2
        Proximidade = 3
        Mifare = 4
        Biometria = 5
        Outros = 6
        Todos = 255
    End Enum

    ''' <summary>
    ''' Direction of an access, with display text in the Description attributes; records read from
    ''' the device are always set to Registro.
    ''' </summary>
    Public Enum TiposRegistroAcesso As Byte
        <Description("Registro")> Registro = 0
        <Description("Entrada")> Entrada = 1
        <Description("Saída")> Saida = 2
    End Enum

    ''' <summary>
    ''' State of a person; EnviarPessoas sends only Ativo and Livre people as device users, and
    ''' BuscarPessoas marks everyone it reads as Livre.
    ''' </summary>
    Public Enum TipoEstadoPessoa As Byte
        <Description("Ativo")> Ativo = 0
        <Description("Bloqueado")> Bloqueado = 1
        <Description("Livre")> Livre = 2
        <Description("Desligado")> Desligado = 3
    End Enum

#End Region

#Region " Structs "

    ''' <summary>
    ''' One access record taken from the device's transaction table. VerificarRegistrosOffline fills
    ''' it, with Hora as "HH:mm:ss" text and Data holding only the date part, and
    ''' GravarArquivoBatidas writes it to registros.txt.
    ''' </summary>
    Public Structure stuDADOSOFFLINE
        Dim Matricula As String
        Dim Data As Date
        Dim Hora As String
        Dim EquipamentoID As Integer
        Dim EquipamentoCodigo As String
        Dim TipoRegistro As TiposRegistroAcesso
        Dim Funcao As Integer
        Dim Negado As Boolean
        Dim Confirmado As Boolean
        Dim TipoPeriferico As TiposPerifericos
        Dim TipoEvento As TiposEventoRegsOffline
        Dim Master As Boolean
    End Structure

#End Region

#Region " Assinaturas API "

    ''' <summary>
    ''' Conectar treats a returned IntPtr.Zero as a failed connection. The VBByRefStr marshalling
    ''' passes each VB string by reference to the native side.
    ''' </summary>
    Private Declare Function Connect Lib "plcommpro.dll" Alias "Connect" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef parametros As String) As IntPtr
    Private Declare Sub Disconnect Lib "plcommpro.dll" (ByVal handle As IntPtr)
    Private Declare Function SetDeviceParam Lib "plcommpro.dll" (ByVal handle As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef itemValues As String) As Integer
    ''' <summary>
    ''' The Get calls fill a caller-supplied byte buffer that the code decodes as ASCII text, and
    ''' every call's negative return is handed to RetornarMensagemErro for a message.
    ''' </summary>
    Private Declare Function GetDeviceParam Lib "plcommpro.dll" (ByVal handle As IntPtr, ByVal buffer As Byte(), ByVal bufferSize As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef items As String) As Integer
    ''' <summary>
    ''' SetDeviceData and DeleteDeviceData take a table name and rows of tab-separated "Field=value"
    ''' pairs, rows joined by CRLF, as built throughout this class.
    ''' </summary>
    Private Declare Function SetDeviceData Lib "plcommpro.dll" (ByVal Handle As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef TableName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Data As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Options As String) As Integer
    Private Declare Function GetDeviceData Lib "plcommpro.dll" (ByVal Handle As IntPtr, ByVal Buffer As Byte(), ByVal BufferSize As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef TableName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef FieldNames As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Filter As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Options As String) As Integer
    Private Declare Function DeleteDeviceData Lib "plcommpro.dll" (ByVal Handle As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef TableName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Data As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Options As String) As Integer

#End Region

#Region " Classes "

    ''' <summary>
    ''' Equipment record passed in by callers: Codigo is copied into offline records, and Config
    ''' holds the settings string that RetornaConfig parses and RetornaString builds.
    ''' </summary>
    Public Class DadosEquipamento
        Public Property Codigo As String
        Public Property Config As String
    End Class

    ''' <summary>
    ''' Result of each public operation; Erro stays False unless a step sets it, and Mensagem then
    ''' carries the translated reason.
    ''' </summary>
    Public Class RetornoComunicacao
        Public Property Erro As Boolean
        Public Property Mensagem As String
    End Class

    ''' <summary>
    ''' Parsed form of the config string: nine backslash-separated fields in the order Modelo, IP,
    ''' PortaTcp, ChaveComunicacao, QuantidadePortas, then Porta1 to Porta4. All four doors are
    ''' created whatever QuantidadePortas holds.
    ''' </summary>
    Public Class DadosConfiguracoes
        Public Property Modelo As String
        Public Property IP As String
        Public Property PortaTcp As String
        Public Property ChaveComunicacao As String
        Public Property QuantidadePortas As Integer
        Public Property Porta1 As New Porta
        Public Property Porta2 As New Porta
        Public Property Porta3 As New Porta
        Public Property Porta4 As New Porta
    End Class

    ''' <summary>
    ''' Settings of one door, kept in the config string as "estado,verificacao,acionamento" and sent
    ''' to the device as Door{n}SensorType, Door{n}VerifyType and Door{n}Drivertime.
    ''' </summary>
    Public Class Porta
        Public Property Estado As TipoEstado
        Public Property Verificacao As TipoVerificacao
        Public Property Acionamento As Integer

        ''' <summary>
        ''' Defaults kept when a config string has no door fields: normally open, fingerprint
        ''' verification, Acionamento 0.
        ''' </summary>
        Public Sub New()
            Estado = TipoEstado.NormalmenteAberto
            Verificacao = TipoVerificacao.Biometria
            Acionamento = 0
        End Sub

        ''' <summary>
        ''' Reads the three comma-separated numbers written by ToString; "2,6,5" gives
        ''' NormalmenteFechado, CartaoOuBiometria and 5. Fewer than three parts, or a value CByte or
        ''' CInt cannot convert, throws, and RetornaConfig catches it. Any byte value is stored in
        ''' the enums, even one with no member.
        ''' </summary>
        Public Sub Load(ByVal linha As String)
            Dim linhaSplit As String() = linha.Split(",")
            Estado = CByte(linhaSplit(0))
            Verificacao = CByte(linhaSplit(1))
            Acionamento = CInt(linhaSplit(2))
        End Sub

        ''' <summary>
        ''' Writes the enums as their numeric values so Load can read them back; a default Porta
        ''' gives "1,1,0".
        ''' </summary>
        Overrides Function ToString() As String
            Dim sb As New StringBuilder
            sb.Append(CByte(Estado))
            sb.Append(",")
            sb.Append(CByte(Verificacao))
            sb.Append(",")
            sb.Append(Acionamento)
            Return sb.ToString
        End Function

        Public Enum TipoEstado As Byte
            NormalmenteAberto = 1
            NormalmenteFechado = 2
        End Enum

        Public Enum TipoVerificacao As Byte
            Biometria = 1
            Senha = 3
            Cartao = 4
            CartaoOuBiometria = 6
            CartaoOuSenha = 7
            CartaoEBiometria = 10
            CartaoESenha = 11
        End Enum

    End Class

    ''' <summary>
    ''' Person sent to or read from the device. Two persons are equal when their Codigo strings are
    ''' equal, which drives Contains in EnviarDigitais and Except in ExcluirPessoas.
    ''' </summary>
    Public Class Pessoa
        Implements IEquatable(Of Pessoa)

        Public Property Codigo As String
        Public Property Estado As TipoEstadoPessoa
        Public Property ValidadeIni As Date?
        Public Property ValidadeFim As Date?

        ''' <summary>
        ''' Compares only Codigo with VB string equality, so state and validity dates play no part.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As Pessoa) As Boolean Implements IEquatable(Of Pessoa).Equals
            If other Is Nothing Then Return False
            Return other.Codigo = Codigo
        End Function

        ''' <summary>
        ''' Hashes Codigo to agree with Equals, as the hash-based Except needs; a Pessoa whose
        ''' Codigo is Nothing throws here.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return Codigo.GetHashCode
        End Function

    End Class

#End Region

    ''' <summary>
    ''' Native connection handle; Conectar sets it and Desconectar resets it to IntPtr.Zero. Every
    ''' device call uses this single handle, so operations on one instance must not overlap.
    ''' </summary>
    Private m_handle As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Settings parsed from the current equipment's config and refreshed by RecebeConfiguracoes;
    ''' Conectar reads IP, PortaTcp and ChaveComunicacao from here, so it must be loaded before
    ''' connecting.
    ''' </summary>
    Private m_dadosConfiguracoes As DadosConfiguracoes
    ''' <summary>
    ''' Offline records collected by VerificarRegistrosOffline. Nothing clears it automatically, so
    ''' records from several reads pile up until ApagarListaDadosOffline runs.
    ''' </summary>
    Private m_listaRegistrosOffline As List(Of stuDADOSOFFLINE)
    ''' <summary>
    ''' 4 MiB (4,194,304 bytes) of reply space; each caller allocates an array of exactly this
    ''' length and passes the same constant as its size.
    ''' </summary>
    Private Const BUFFER_SIZE As Integer = 1024 * 1024 * 4
    ''' <summary>
    ''' Templates read by ReceberListaDigitais, kept so ReceberDigitais can store them later without
    ''' talking to the device again.
    ''' </summary>
    Private _listaDigitais As New List(Of PessoasDigitais.DadosDigital)

    ''' <summary>
    ''' Raised with progress text for the caller, such as the number of offline records received or
    ''' people sent.
    ''' </summary>
    Public Event Mensagem(ByVal texto As String)

    Sub New()
        m_dadosConfiguracoes = New DadosConfiguracoes
        Me.m_listaRegistrosOffline = New List(Of stuDADOSOFFLINE)
    End Sub

    ''' <summary>
    ''' Splits the config on "\" into the nine fields of DadosConfiguracoes. PortaTcp starts at
    ''' "4370" and stays so for a null or empty config. With fewer fields the indexing throws, the
    ''' error is logged, and the fields filled up to that point are kept: "M\ip\5000" fills Modelo,
    ''' IP and PortaTcp and leaves the key, count and doors at their defaults. QuantidadePortas
    ''' comes from text through VB's implicit conversion.
    ''' </summary>
    Function RetornaConfig(ByVal config As String) As DadosConfiguracoes
        Dim dados As New DadosConfiguracoes
        dados.PortaTcp = "4370"

        If String.IsNullOrEmpty(config) Then Return dados

        Try
            Dim configSplit As String() = config.Split("\")

            dados.Modelo = configSplit(0)
            dados.IP = configSplit(1)
            dados.PortaTcp = configSplit(2)
            dados.ChaveComunicacao = configSplit(3)
            dados.QuantidadePortas = configSplit(4)

            dados.Porta1.Load(configSplit(5))
            dados.Porta2.Load(configSplit(6))
            dados.Porta3.Load(configSplit(7))
            dados.Porta4.Load(configSplit(8))

        Catch ex As Exception
            GravarErro(ex)
        End Try

        Return dados
    End Function

    ''' <summary>
    ''' Inverse of RetornaConfig: joins the same nine fields with "\", each door through
    ''' Porta.ToString. IP must not be Nothing, since ToString is called on it.
    ''' </summary>
    Function RetornaString(ByVal dados As DadosConfiguracoes) As String
        Return String.Join("\", {dados.Modelo, dados.IP.ToString, dados.PortaTcp, dados.ChaveComunicacao, dados.QuantidadePortas, _
                                     dados.Porta1.ToString, dados.Porta2.ToString, dados.Porta3.ToString, dados.Porta4.ToString})
    End Function

    ''' <summary>
    ''' Reads the serial number and the counts of doors, readers, auxiliary inputs and auxiliary
    ''' outputs, adding one translated row per value to dataTableStatus. The two columns are added
    ''' before the Try, so a table that already has them makes Columns.Add throw to the caller.
    ''' </summary>
    Function ReceberStatus(ByVal dadosEquipamento As DadosEquipamento, ByRef dataTableStatus As DataTable) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        m_dadosConfiguracoes = RetornaConfig(dadosEquipamento.Config)
        dataTableStatus.Columns.Add("Informação", GetType(String))
        dataTableStatus.Columns.Add("Valor", GetType(String))

        Try
            If Not Conectar(m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            ' The array holds 10485760 bytes and that same number is passed as its size; this call
            ' does not use BUFFER_SIZE.
            Dim buffer As Byte() = New Byte(10485759) {}
            Dim codigoRetorno As Integer

            codigoRetorno = GetDeviceParam(m_handle, buffer, 10485760, "~SerialNumber,LockCount,ReaderCount,AuxInCount,AuxOutCount")

            If codigoRetorno < 0 Then
                retorno.Erro = True
                retorno.Mensagem = RetornarMensagemErro(codigoRetorno)
                Return retorno
            End If

            ' The reply is decoded as ASCII, trailing NULs are cut, the first character is dropped
            ' and the rest is split into comma-separated "id=value" pairs. A pair without "="
            ' makes itens(1) throw, which the Catch turns into an error result; ids not listed in
            ' the Select are ignored.
            Dim linhas As String() = System.Text.Encoding.ASCII.GetString(buffer).TrimEnd(vbNullChar).Substring(1).Split(",")


            For Each linha As String In linhas
                Dim itens = linha.Split("=")
                Dim id As String = itens(0)
                Dim valor As String = itens(1)

                Select Case id
                    Case "SerialNumber"
                        AdicionaLinhaDataTableStatus(traducao.TraduzPalavra("Número Serial"), valor, dataTableStatus)
                    Case "LockCount"
                        AdicionaLinhaDataTableStatus(traducao.TraduzPalavra("Número de Portas"), valor, dataTableStatus)
                    Case "ReaderCount"
                        AdicionaLinhaDataTableStatus(traducao.TraduzPalavra("Número de Leitoras"), valor, dataTableStatus)
                    Case "AuxInCount"
                        AdicionaLinhaDataTableStatus(traducao.TraduzPalavra("Número de Entradas Digitais"), valor, dataTableStatus)
                    Case "AuxOutCount"
                        AdicionaLinhaDataTableStatus(traducao.TraduzPalavra("Número de Saídas Digitais"), valor, dataTableStatus)
                End Select

            Next

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            Me.Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Sends the stored door settings, IP and communication key to the device in one SetDeviceParam
    ''' call. VB's "=" treats Nothing as equal to "", so a config that was never filled by
    ''' RecebeConfiguracoes, or an empty one, is refused before connecting.
    ''' </summary>
    Public Function EnviaConfiguracoes(ByVal dadosEquipamento As DadosEquipamento) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        m_dadosConfiguracoes = RetornaConfig(dadosEquipamento.Config)

        If m_dadosConfiguracoes.Modelo = "" Then
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Para enviar as configurações ao equipamento, é necessário primeiro recebê-las através do botão Receber")
            Return retorno
        End If

        Try
            If Not Conectar(m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            Dim comandos As New List(Of String)
            comandos.Add(String.Format("IPAddress={0}", m_dadosConfiguracoes.IP))
            comandos.Add(String.Format("ComPwd={0}", m_dadosConfiguracoes.ChaveComunicacao))
            ' Every door gets validity timezone 1, the only timezone EnviarHorarios creates.
            comandos.Add(String.Format("Door1ValidTZ={0}", "1"))
            comandos.Add(String.Format("Door2ValidTZ={0}", "1"))
            comandos.Add(String.Format("Door3ValidTZ={0}", "1"))
            comandos.Add(String.Format("Door4ValidTZ={0}", "1"))

            ' Door 1 is always sent. A QuantidadePortas of 2 adds door 2, and any value above 2
            ' adds doors 3 and 4 together; with 2 doors the command holds 6 + 3 + 3 = 12 items.
            comandos.AddRange(EnviarConfiguracaoPorta(m_dadosConfiguracoes.Porta1, 1))
            If m_dadosConfiguracoes.QuantidadePortas > 1 Then comandos.AddRange(EnviarConfiguracaoPorta(m_dadosConfiguracoes.Porta2, 2))

            If m_dadosConfiguracoes.QuantidadePortas > 2 Then
                comandos.AddRange(EnviarConfiguracaoPorta(m_dadosConfiguracoes.Porta3, 3))
                comandos.AddRange(EnviarConfiguracaoPorta(m_dadosConfiguracoes.Porta4, 4))
            End If

            ' Joins the items with commas into one "key=value,key=value" string; the list always
            ' has at least six items, so Aggregate without a seed never meets the empty list it
            ' would throw on.
            Dim comando As String = comandos.Aggregate(Function(acc, x) acc & "," & x)
            Dim codigoRetorno As Integer = SetDeviceParam(m_handle, comando)

            If codigoRetorno < 0 Then
                retorno.Erro = True
                retorno.Mensagem = RetornarMensagemErro(codigoRetorno)
                Return retorno
            End If

        Catch ex As Exception
            GravarErro(ex)
        Finally
            Me.Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Reads the device name, lock count and three settings of each door, overwrites those fields
    ''' in m_dadosConfiguracoes and writes the result into dadosEquipamento.Config, so the caller's
    ''' object is updated. IP, port and key are not read from the device and keep their parsed
    ''' values. Most other operations call this first, and its error stops them.
    ''' </summary>
    Function RecebeConfiguracoes(ByRef dadosEquipamento As DadosEquipamento) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        m_dadosConfiguracoes = RetornaConfig(dadosEquipamento.Config)

        Try
            If Not Conectar(m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            Dim buffer As Byte() = New Byte(BUFFER_SIZE - 1) {}
            Dim codigoRetorno As Integer = GetDeviceParam(m_handle, buffer, BUFFER_SIZE, "~DeviceName,LockCount,Door1SensorType,Door1VerifyType,Door1Drivertime,Door2SensorType,Door2VerifyType,Door2Drivertime,Door3SensorType,Door3VerifyType,Door3Drivertime,Door4SensorType,Door4VerifyType,Door4Drivertime")

            If codigoRetorno < 0 Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao receber configurações")
                Return retorno
            End If

            ' Same reply handling as in ReceberStatus. Values go through CByte or CInt straight
            ' into the fields, so a door code with no enum member is still stored and written
            ' back.
            Dim linhas As String() = System.Text.Encoding.ASCII.GetString(buffer).TrimEnd(vbNullChar).Substring(1).Split(",")

            For Each linha As String In linhas

                Dim itens = linha.Split("=")
                Dim id As String = itens(0)
                Dim valor As String = itens(1)

                Select Case id
                    Case "DeviceName"
                        m_dadosConfiguracoes.Modelo = valor
                    Case "LockCount"
                        m_dadosConfiguracoes.QuantidadePortas = CInt(valor)
                    Case "Door1SensorType"
                        m_dadosConfiguracoes.Porta1.Estado = CByte(valor)
                    Case "Door1VerifyType"
                        m_dadosConfiguracoes.Porta1.Verificacao = CByte(valor)
                    Case "Door1Drivertime"
                        m_dadosConfiguracoes.Porta1.Acionamento = CInt(valor)
                    Case "Door2SensorType"
                        m_dadosConfiguracoes.Porta2.Estado = CByte(valor)
                    Case "Door2VerifyType"
                        m_dadosConfiguracoes.Porta2.Verificacao = CByte(valor)
                    Case "Door2Drivertime"
                        m_dadosConfiguracoes.Porta2.Acionamento = CInt(valor)
                    Case "Door3SensorType"
                        m_dadosConfiguracoes.Porta3.Estado = CByte(valor)
                    Case "Door3VerifyType"
                        m_dadosConfiguracoes.Porta3.Verificacao = CByte(valor)
                    Case "Door3Drivertime"
                        m_dadosConfiguracoes.Porta3.Acionamento = CInt(valor)
                    Case "Door4SensorType"
                        m_dadosConfiguracoes.Porta4.Estado = CByte(valor)
                    Case "Door4VerifyType"
                        m_dadosConfiguracoes.Porta4.Verificacao = CByte(valor)
                    Case "Door4Drivertime"
                        m_dadosConfiguracoes.Porta4.Acionamento = CInt(valor)
                End Select

            Next

            ' Persists what was just read; a later RetornaConfig on this string gives these device
            ' values back.
            dadosEquipamento.Config = RetornaString(m_dadosConfiguracoes)

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            Me.Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Sets the device clock to this machine's local time. RecebeConfiguracoes connects and
    ''' disconnects on its own, so the clock goes out over a second connection.
    ''' </summary>
    Public Function EnviarDataHora(ByRef dadosEquip As DadosEquipamento) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        Try

            retorno = RecebeConfiguracoes(dadosEquip)
            If retorno.Erro Then Return retorno

            If Not Conectar(m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            ' DataParaInteiro packs the time into the device's seconds count; that method shows
            ' the layout and an example.
            Dim comando As String = String.Format("DateTime={0}", DataParaInteiro(Now))
            Dim codigo As Integer = SetDeviceParam(Me.m_handle, comando)

            If codigo < 0 Then
                retorno.Erro = True
                retorno.Mensagem = RetornarMensagemErro(codigo)
                Return retorno
            End If

        Catch ex As Exception
            GravarErro(ex)
        Finally
            Me.Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Refreshes settings, connects, and lets VerificarRegistrosOffline read, convert and delete
    ''' the device's transaction records. The reported count and registros.txt cover the whole
    ''' m_listaRegistrosOffline, records kept from earlier calls included.
    ''' </summary>
    Public Function ReceberRegistrosOffline(ByVal dadosEquip As DadosEquipamento, Optional ByVal NaoConectar As Boolean = False) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao
        retorno = RecebeConfiguracoes(dadosEquip)
        If retorno.Erro Then Return retorno

        Try
            If Not Me.Conectar(Me.m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            ' VerificarRegistrosOffline disconnects in its own Finally, so the Desconectar below
            ' runs on a handle already reset to zero.
            retorno = VerificarRegistrosOffline(dadosEquip)
            If retorno.Erro Then Return retorno

            If m_listaRegistrosOffline.Count > 0 Then
                RaiseEvent Mensagem(CStr(m_listaRegistrosOffline.Count) & " " & traducao.TraduzPalavra("recebidos").ToLower())
                ' Rewrites registros.txt from the full list rather than appending.
                Me.GravarArquivoBatidas()
            Else
                RaiseEvent Mensagem(traducao.TraduzPalavra("Não há registros a receber"))
            End If

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            Me.Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Empties the shared list so the next receive starts fresh; the list object itself stays the
    ''' same.
    ''' </summary>
    Public Sub ApagarListaDadosOffline()
        Me.m_listaRegistrosOffline.Clear()
    End Sub

    ''' <summary>
    ''' Returns the field's list instance, so callers see later additions and a Clear from
    ''' ApagarListaDadosOffline.
    ''' </summary>
    Public Function RetornarListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return Me.m_listaRegistrosOffline
    End Function

    ''' <summary>
    ''' Sends the people listed in fun_sai.txt. Codes are checked before any connection is made;
    ''' then VerificarEnvioPessoas deletes device users missing from the file, recreates timezone 1
    ''' and sends the users with their door rights.
    ''' </summary>
    Public Function EnviarFuncionarios(ByVal dadosEquipamento As DadosEquipamento) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        Try
            Dim pessoas = BuscarPessoas()

            ' Every code is checked up front, so a single code longer than nine characters blocks
            ' the whole list.
            Dim lista = pessoas.FindAll(Function(x) Len(x.Codigo) > 9)
            If (lista.Count > 0) Then
                retorno.Erro = True
                retorno.Mensagem = String.Format(traducao.TraduzPalavra("O campo N° Identificador deve possuir no máximo {0} dígitos"), 9)
                Return retorno
            End If

            retorno = RecebeConfiguracoes(dadosEquipamento)
            If retorno.Erro Then Return retorno

            If Not Conectar(m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            If Not VerificarEnvioPessoas(pessoas) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao enviar pessoas")
                Return retorno
            End If

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            Me.Desconectar()
        End Try

        Return retorno
    End Function



    ''' <summary>
    ''' Sends the fingerprint templates listed in Lista. Each row's template_codigo is looked up in
    ''' the database for the stored template bytes and the owner's identifier. All people are
    ''' created on the device first, then every template goes out in one templatev10 SetDeviceData
    ''' call.
    ''' </summary>
    Public Function EnviarDigitais(ByRef dadosEquipamento As DadosEquipamento, ByRef Lista As DataTableListaDigitais) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        Dim listaPessoas As New List(Of Comunicacao.Pessoa)
        ' Identifiers longer than nine characters make the whole send fail before connecting.
        Dim res As Boolean = Lista.Rows.Cast(Of DataRow).Any(Function(x) x("n_identificador").ToString().Length > 9)
        If res Then
            retorno.Erro = True
            retorno.Mensagem = String.Format(traducao.TraduzPalavra("O campo N° Identificador deve possuir no máximo {0} dígitos"), 9)
            Return retorno
        End If

        Try
            retorno = Me.RecebeConfiguracoes(dadosEquipamento)
            If retorno.Erro Then Return retorno

            If Not Me.Conectar(Me.m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            Dim sb_template As New StringBuilder
            Dim list_template As New List(Of String)
            Dim dadosDigital As DataTable

            With Lista.DefaultView
                ' Sorting by identifier, then finger, sends each person's templates together and
                ' in finger order.
                .Sort = "n_identificador, dedo"
                For i As Integer = 0 To .Count - 1
                    sb_template.Clear()

                    ' With no database row for this code, Rows(0) below throws and the Catch
                    ' returns an error for the whole send.
                    dadosDigital = BuscarDadosPessoa(.Item(i).Item("template_codigo").ToString)

                    ' The stored bytes become the Template text through the Windows-1252 encoding
                    ' held in modPRINCIPAL.
                    Dim template As String = modPRINCIPAL.ENCODING_WINDOWS_1252.GetString(dadosDigital.Rows(0)("template"))
                    ' template_codigo has the form "prefix-pin-finger-...", as built in
                    ' ReceberListaDigitais; "ZK-123-6-1" gives finger "6". A code with fewer than
                    ' three parts is skipped.
                    Dim codigoArr As String() = .Item(i).Item("template_codigo").ToString.Split("-")
                    If codigoArr.Length < 3 Then Continue For
                    Dim dedo As String = codigoArr(2)

                    ' A new Pessoa has Estado Ativo, the enum's zero value, so EnviarPessoas sends
                    ' it; Contains compares Codigo, so a person with several fingers is added
                    ' once.
                    Dim pessoa As New Pessoa
                    pessoa.Codigo = dadosDigital.Rows(0)("n_identificador").ToString
                    If Not listaPessoas.Contains(pessoa) Then listaPessoas.Add(pessoa)

                    'O último campo é sempre tabulação porque a própria string já possui uma quebra de linha incluída
                    sb_template.AppendFormat("Size={0}{1}", "1184", vbTab)
                    ' Pin comes from the list row, while the Pessoa above takes its identifier
                    ' from the database row.
                    sb_template.AppendFormat("Pin={0}{1}", .Item(i).Item("n_identificador").ToString, vbTab)
                    sb_template.AppendFormat("FingerID={0}{1}", dedo, vbTab)
                    sb_template.AppendFormat("Valid={0}{1}", "1", vbTab)
                    sb_template.AppendFormat("Template={0}", template)

                    list_template.Add(sb_template.ToString)
                Next

                ' Users are created before their templates are sent, and no template is sent when
                ' that fails.
                If Not EnviarPessoas(listaPessoas) Then
                    retorno.Erro = True
                    retorno.Mensagem = traducao.TraduzPalavra("Falha ao enviar pessoas")
                    Return retorno
                End If

                ' One template per line, lines joined by CRLF.
                Dim templates As String = String.Join(vbCrLf, list_template)
                Dim codigo As Integer = SetDeviceData(Me.m_handle, "templatev10", templates, "")

                If codigo < 0 Then
                    retorno.Erro = True
                    retorno.Mensagem = RetornarMensagemErro(codigo)
                    Return retorno
                End If
            End With

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            Me.Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' For each row in tabelaListaDigitais, stores through PessoasDigitais the template that an
    ''' earlier ReceberListaDigitais call on this instance read. It does not contact the device; the
    ''' IsNullOrEmpty test skips rows whose code was not found among those reads.
    ''' </summary>
    Public Function ReceberDigitais(ByRef DadosEquip As DadosEquipamento, ByRef tabelaListaDigitais As DataTableListaDigitais) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao
        Dim digitais As New PessoasDigitais
        Try
            For Each rowDigital As DataRow In tabelaListaDigitais.Rows
                Dim templateCodigo As String = rowDigital("template_codigo").ToString
                ' FindLast picks the most recent read of this code, since _listaDigitais keeps
                ' every read.
                Dim dadosDigitalFiltrado As PessoasDigitais.DadosDigital = _listaDigitais.FindLast(Function(x) x.TemplateCodigo = templateCodigo)

                If Not String.IsNullOrEmpty(dadosDigitalFiltrado.TemplateCodigo) Then
                    ' Deleting before inserting replaces a stored template with the same code
                    ' rather than adding a second one.
                    digitais.ExcluirDigital(dadosDigitalFiltrado.TemplateCodigo)
                    digitais.IncluirDigital(dadosDigitalFiltrado)
                End If
            Next
        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Reads every template on the device by passing an empty identifier, which becomes an empty
    ''' filter.
    ''' </summary>
    Public Function ReceberListaDigitais(ByVal dadosEquipamento As DadosEquipamento, ByRef listaDigitais As DataTableListaDigitais) As RetornoComunicacao
        Return ReceberListaDigitais(dadosEquipamento, listaDigitais, String.Empty)
    End Function

    ''' <summary>
    ''' Reads templates from the device's templatev10 table, optionally only one person's, keeps
    ''' each in _listaDigitais and adds a matching row to listaDigitais.
    ''' </summary>
    Public Function ReceberListaDigitais(ByVal dadosEquipamento As DadosEquipamento, ByRef listaDigitais As DataTableListaDigitais, ByVal identificador As String) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        Try
            retorno = RecebeConfiguracoes(dadosEquipamento)
            If retorno.Erro Then Return retorno

            If Not Conectar(m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            If identificador <> String.Empty Then
                ' The filter text becomes, for example, "Pin=123"; an empty filter reads the whole
                ' table.
                identificador = "Pin=" & identificador
            End If

            Dim buffer As Byte() = New Byte(BUFFER_SIZE - 1) {}
            Dim codigoRetorno As Integer = GetDeviceData(m_handle, buffer, BUFFER_SIZE, "templatev10", "*", identificador, "")

            If codigoRetorno < 0 Then
                retorno.Erro = True
                retorno.Mensagem = RetornarMensagemErro(codigoRetorno)
                Return retorno
            End If

            ' NULs and LFs are removed and the text split on CR, so each element is one line:
            ' element 0 is the header, and the loop stops before the last element, the piece after
            ' the final CR.
            Dim linhas As String() = System.Text.Encoding.ASCII.GetString(buffer).Replace(vbNullChar, "").Replace(vbLf, "").Split(vbCr)

            ' Fields are taken by position: 2 is the pin, 3 the finger and 5 the template text. A
            ' line with fewer than six fields throws and ends the read with an error, keeping the
            ' templates added so far.
            For i As Integer = 1 To linhas.Length - 2
                Dim campos As String() = linhas(i).Split(",")
                Dim pin = campos(2)
                Dim fid As String = campos(3)
                Dim template As String = campos(5)
                ' 0 when no employee has this identifier, since BuscarPessoaId returns Nothing for
                ' an Integer.
                Dim id As Integer = Me.BuscarPessoaId(pin)

                Dim dadosDigital As New PessoasDigitais.DadosDigital
                dadosDigital.MatriculaDigital = pin
                ' Builds the code that EnviarDigitais and ApagarDigitais split on "-": pin 123 and
                ' finger 6 give "ZK-123-6-1".
                dadosDigital.TemplateCodigo = "ZK-" & pin & "-" & fid & "-1"
                dadosDigital.Template = System.Text.Encoding.ASCII.GetBytes(template)
                dadosDigital.Dedo = CInt(fid)
                dadosDigital.TipoBiometria = TiposBiometrias.ZK
                dadosDigital.pessoaId = id
                ' _listaDigitais is only ever added to in this class. Repeated reads keep earlier
                ' entries, and FindLast in ReceberDigitais returns the latest read.
                _listaDigitais.Add(dadosDigital)

                listaDigitais.IncluirLinha(pin, fid, dadosDigital.TemplateCodigo, dadosDigital.Template, TiposBiometrias.ZK)
            Next

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Removes every fingerprint template from the device in one call, after refreshing the
    ''' settings.
    ''' </summary>
    Public Function ApagarTodasDigitais(ByRef dadosEquipamento As DadosEquipamento) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        retorno = RecebeConfiguracoes(dadosEquipamento)
        If retorno.Erro Then Return retorno

        Try
            If Not Conectar(m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            ' Empty data, with no condition, deletes the whole templatev10 table.
            Dim codigoRetorno As Integer = DeleteDeviceData(m_handle, "templatev10", "", "")

            If codigoRetorno < 0 Then
                retorno.Erro = True
                retorno.Mensagem = RetornarMensagemErro(codigoRetorno)
                Return retorno
            End If

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Deletes single templates. Each entry is a template code such as "ZK-123-6-1", whose second
    ''' and third parts become the condition Pin=123 and FingerID=6. Entries with fewer than three
    ''' parts are skipped, and the first failing delete stops the loop with the earlier deletes
    ''' already done.
    ''' </summary>
    Public Function ApagarDigitais(ByRef dadosEquipamento As DadosEquipamento, ByRef pessoas As List(Of String)) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        retorno = RecebeConfiguracoes(dadosEquipamento)
        If retorno.Erro Then Return retorno

        Dim fid, pin, item As String
        Dim itens() As String
        Dim codigo As Integer

        Try
            If Not Conectar(m_dadosConfiguracoes.IP) Then
                retorno.Erro = True
                retorno.Mensagem = traducao.TraduzPalavra("Falha ao conectar")
                Return retorno
            End If

            For Each item In pessoas
                itens = item.Split("-")

                If itens.Length < 3 Then Continue For

                pin = itens(1)
                fid = itens(2)

                codigo = DeleteDeviceData(Me.m_handle, "templatev10", "Pin=" & pin & vbTab & "FingerID=" & fid, "")

                If codigo < 0 Then
                    retorno.Erro = True
                    retorno.Mensagem = RetornarMensagemErro(codigo)
                    Return retorno
                End If

            Next

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            Me.Desconectar()
        End Try

        Return retorno
    End Function

#Region " Métodos Privados "

    ''' <summary>
    ''' Overwrites registros.txt in the application folder with one fixed-width line per record in
    ''' m_listaRegistrosOffline: Matricula padded to 10 with zeros, the date as ddMMyyyy, Hora as
    ''' stored, and Matricula again padded to 12. The writer is disposed in Finally even when a
    ''' write throws; the exception itself goes to the caller.
    ''' </summary>
    Private Sub GravarArquivoBatidas()
        Dim txtStream As StreamWriter = Nothing
        Dim regTmp As stuDADOSOFFLINE

        Try
            txtStream = New StreamWriter(caminhoAplicacao & "registros.txt", False, System.Text.Encoding.Default)

            For Each regTmp In m_listaRegistrosOffline
                txtStream.Write(regTmp.Matricula.ToString.PadLeft(10, "0"))
                txtStream.Write(regTmp.Data.ToString("ddMMyyyy"))
                txtStream.Write(regTmp.Hora)
                txtStream.WriteLine(regTmp.Matricula.ToString.PadLeft(12, "0"))
            Next

        Finally
            If txtStream IsNot Nothing Then txtStream.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the native connection and resets m_handle to zero, even after a logged failure; it is
    ''' also reached when no connection was opened.
    ''' </summary>
    Public Sub Desconectar()
        Try
            Disconnect(m_handle)
        Catch ex As Exception
            GravarErro(ex)
        End Try
        m_handle = IntPtr.Zero
    End Sub

    ''' <summary>
    ''' Turns the negative codes of the native calls into translated text; any other code, such as
    ''' -6, gets the generic message.
    ''' </summary>
    Private Function RetornarMensagemErro(ByVal codigoErro As Integer) As String
        Select Case codigoErro
            Case -1
                Return traducao.TraduzPalavra("Comando não enviado corretamente")
            Case -2
                Return traducao.TraduzPalavra("Comando não respondido")
            Case -3
                Return traducao.TraduzPalavra("Buffer insuficiente")
            Case -4
                Return traducao.TraduzPalavra("Falha na decodificação")
            Case -5
                Return traducao.TraduzPalavra("Tamanho dos dados lidos incorreto")
            Case Else
                Return traducao.TraduzPalavra("Ocorreu um erro desconhecido")
        End Select
    End Function

    ''' <summary>
    ''' Opens a TCP connection with a 5000 timeout, using the IP passed in and the port and key from
    ''' m_dadosConfiguracoes. Returns True only when the handle is not zero; an exception from the
    ''' native call is logged and the handle keeps its earlier value.
    ''' </summary>
    Private Function Conectar(ByVal ip As String) As Boolean
        Dim parametros As String = String.Format("protocol=TCP,ipaddress={0},port={1},timeout=5000,passwd={2}", ip, m_dadosConfiguracoes.PortaTcp, m_dadosConfiguracoes.ChaveComunicacao)
        Try
            Me.m_handle = Connect(parametros)
        Catch ex As Exception
            GravarErro(ex)
        End Try
        Return (Not Me.m_handle = IntPtr.Zero)
    End Function

    ''' <summary>
    ''' Builds the three Door{n} items for SetDeviceParam, with the names RecebeConfiguracoes reads
    ''' back; door 2 with defaults gives "Door2SensorType=1", "Door2VerifyType=1" and
    ''' "Door2Drivertime=0".
    ''' </summary>
    Function EnviarConfiguracaoPorta(ByVal porta As Porta, ByVal numeroPorta As Byte) As String()
        Dim retorno As New List(Of String)
        retorno.Add(String.Format("Door" & numeroPorta & "SensorType={0}", CByte(porta.Estado)))
        retorno.Add(String.Format("Door" & numeroPorta & "VerifyType={0}", CByte(porta.Verificacao)))
        retorno.Add(String.Format("Door" & numeroPorta & "Drivertime={0}", porta.Acionamento))

        Return retorno.ToArray
    End Function

#End Region

#Region " Métodos Privados "

    ''' <summary>
    ''' Appends one row to a table that has the "Informação" and "Valor" columns ReceberStatus adds.
    ''' </summary>
    Public Sub AdicionaLinhaDataTableStatus(ByVal descricaoStatus As String, ByVal valorStatus As String, ByRef dataTable As DataTable)
        Dim novaLinha = dataTable.NewRow
        novaLinha("Informação") = descricaoStatus.ToString
        novaLinha("Valor") = valorStatus.ToString
        dataTable.Rows.Add(novaLinha)
    End Sub

    ''' <summary>
    ''' Packs a date and time into a seconds count that treats every month as 31 days and every year
    ''' as 12 such months from 2000. For one year, zero months and one day past the base at
    ''' 00:01:05: (1 * 372 + 0 + 1) * 86400 + 65 = 32227265. The Integer result overflows partway
    ''' through year offset 66, and years before 2000 give negative values.
    ''' </summary>
    Private Function DataParaInteiro(ByVal data As DateTime) As Integer
        Return (((data.Year - 2000) * 12 * 31 + (data.Month - 1) * 31 + (data.Day - 1)) * 86400 + data.Hour * 60 * 60 + data.Minute * 60 + data.Second)
    End Function

    ''' <summary>
    ''' Maps a verification code to a reader kind: fingerprint to Biometria, password to Teclado,
    ''' card and card-with-password both to Barras, and any other code to Outros.
    ''' </summary>
    Private Function RetornarTipoPeriferico(ByVal perifericoEquipamento As Integer) As TiposPerifericos
        Select Case perifericoEquipamento
            Case TipoPerifericoEquipamento.Biometria
                Return TiposPerifericos.Biometria
            Case TipoPerifericoEquipamento.Senha
                Return TiposPerifericos.Teclado
            Case TipoPerifericoEquipamento.Cartao, TipoPerifericoEquipamento.CartaoSenha
                Return TiposPerifericos.Barras
            Case Else
                Return TiposPerifericos.Outros
        End Select
    End Function

    ''' <summary>
    ''' Verifica registros offline para o equipamento específico e os coloca na lista
    ''' para que possam ser incluídos depois.
    ''' </summary>
    ''' <param name="estruturaEquipamento">Dados do equipamento</param>
    Private Function VerificarRegistrosOffline(ByVal estruturaEquipamento As DadosEquipamento) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao

        Try
            ' Reads the whole transaction table, so every record still stored on the device is
            ' taken on each call.
            Dim buffer As Byte() = New Byte(BUFFER_SIZE - 1) {}
            Dim codigoRetorno As Integer = GetDeviceData(m_handle, buffer, BUFFER_SIZE, "transaction", "*", "", "")

            If codigoRetorno < 0 Then
                retorno.Erro = True
                retorno.Mensagem = RetornarMensagemErro(codigoRetorno)
                Return retorno
            End If

            Dim linhas As String() = System.Text.Encoding.ASCII.GetString(buffer).Replace(vbNullChar, "").Replace(vbLf, "").Split(vbCr)

            ' The header line gives the field names used to build each record's delete condition;
            ' the other fields are read by position: 1 pin, 2 verification type, 4 event code and
            ' 6 time.
            Dim nomesCampos As String() = linhas(0).Split(",")
            Dim registrosLidos As New List(Of String)
            For i As Integer = 1 To linhas.Length - 2
                Dim campos As String() = linhas(i).Split(",")
                ' Each record read is named by all its fields, so the delete below removes it and
                ' no record the device logs after this read.
                registrosLidos.Add(String.Join(vbTab, nomesCampos.Select(Function(nome, j) nome & "=" & campos(j))))
                ' A non-numeric field makes CInt throw, and the Catch returns an error before the
                ' delete runs, so nothing is deleted, while records added before that line stay in
                ' the list.
                Dim tipoAcesso As TipoAcessoOffline = VerificarTipoAcessoOffline(CInt(campos(4)))

                Dim dadosOffLine As New stuDADOSOFFLINE
                If Not tipoAcesso = TipoAcessoOffline.Liberado Then Continue For

                dadosOffLine.EquipamentoCodigo = estruturaEquipamento.Codigo
                dadosOffLine.Negado = (tipoAcesso = TipoAcessoOffline.Negado)
                ' Fixed values for every record read here: confirmed, not master, function 255,
                ' offline event, plain registration.
                dadosOffLine.Confirmado = True
                dadosOffLine.Master = False
                dadosOffLine.Funcao = 255
                dadosOffLine.TipoEvento = TiposEventoRegsOffline.RegistroOffline
                dadosOffLine.TipoRegistro = TiposRegistroAcesso.Registro
                dadosOffLine.TipoPeriferico = RetornarTipoPeriferico(CInt(campos(2)))
                dadosOffLine.Matricula = campos(1)

                ' InteiroParaData undoes DataParaInteiro; 32227265 gives a Hora of "00:01:05".
                Dim dataHora = InteiroParaData(CInt(campos(6)))
                dadosOffLine.Hora = dataHora.Hour.ToString("00") & ":" & dataHora.Minute.ToString("00") & ":" & dataHora.Second.ToString("00")
                dadosOffLine.Data = dataHora.Date

                Me.m_listaRegistrosOffline.Add(dadosOffLine)
            Next

            ' The records read, denied and unused events included, are deleted from the device.
            ' From this point the released ones exist only in m_listaRegistrosOffline and in the
            ' file written by the caller. If the read above fails, this delete is never reached.
            If registrosLidos.Count > 0 Then codigoRetorno = DeleteDeviceData(m_handle, "transaction", String.Join(vbCrLf, registrosLidos), "")

            ' When nothing was deleted, codigoRetorno still holds the read's result, which passed
            ' the earlier check, so an empty table ends without error.
            If codigoRetorno < 0 Then
                retorno.Erro = True
                retorno.Mensagem = RetornarMensagemErro(codigoRetorno)
                Return retorno
            End If

        Catch ex As Exception
            GravarErro(ex)
            retorno.Erro = True
            retorno.Mensagem = traducao.TraduzPalavra("Houve um erro inesperado") & " " & traducao.TraduzPalavra("na comunicação") & ": " & ex.Message
        Finally
            ' Disconnects here, so the caller's connection is closed once this returns.
            Me.Desconectar()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Classifies a transaction event code as released, denied or not used; any code missing from
    ''' both lists, such as 2, counts as NaoUtilizado and is left out of the offline list.
    ''' </summary>
    Private Function VerificarTipoAcessoOffline(ByVal codigoEvento As Integer) As TipoAcessoOffline
        Select Case codigoEvento
            Case 0, 1, 3, 4, 14, 15, 16, 17, 18, 19, 207 'Acessos liberados
                Return TipoAcessoOffline.Liberado
            Case 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 33, 35, 36, 37 'Acessos negados
                Return TipoAcessoOffline.Negado
            Case Else
                Return TipoAcessoOffline.NaoUtilizado
        End Select
    End Function

    ''' <summary>
    ''' Example: 32227265 \ 32140800 = 1 gives year 2001; 32227265 \ 2678400 = 12, Mod 12 = 0 gives
    ''' month 1; 32227265 \ 86400 = 373, Mod 31 = 1 gives day 2; the hour, minute and second parts
    ''' give 00:01:05.
    ''' </summary>
    Private Function InteiroParaData(ByVal inteiro As Integer) As Date
        ' Reverses DataParaInteiro, and the divisors must stay in step with it: a year of 12 months
        ' of 31 days of 86400 seconds. A month or day taken from the device that does not exist in
        ' the calendar, such as the 31st of February, makes the DateTime constructor throw.
        Dim retorno As New DateTime( _
            inteiro \ (12 * 31 * 86400) + 2000, _
            inteiro \ (31 * 86400) Mod 12 + 1, _
            inteiro \ 86400 Mod 31 + 1, _
            inteiro \ (60 * 60) Mod 24, _
            inteiro \ 60 Mod 60, _
            inteiro Mod 60 _
        )

        Return retorno
    End Function

    ''' <summary>
    ''' Reads fun_sai.txt from the application folder. Each line's code is the 12 characters
    ''' starting at index 8, trimmed and passed to TirarZerosEsquerda, and every person starts as
    ''' Livre with no validity dates. A line shorter than 20 characters makes Substring throw, which
    ''' EnviarFuncionarios reports as an unexpected error.
    ''' </summary>
    Private Function BuscarPessoas() As List(Of Pessoa)
        Dim retorno As New List(Of Pessoa)

        Dim txtStream = New StreamReader(caminhoAplicacao & "fun_sai.txt", System.Text.Encoding.Default)

        Try
            While Not txtStream.EndOfStream
                Dim linha = txtStream.ReadLine()
                Dim pessoa As New Pessoa
                pessoa.Codigo = TirarZerosEsquerda(linha.Substring(8, 12).Trim)
                pessoa.Estado = TipoEstadoPessoa.Livre
                retorno.Add(pessoa)
            End While
            txtStream.Close()
        Finally
            If txtStream IsNot Nothing Then txtStream.Dispose()
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Order matters: users missing from the list are removed first, timezone 1 is recreated next,
    ''' and only then are users and their userauthorize rows, which point at timezone 1, sent. Any
    ''' failing step stops the rest.
    ''' </summary>
    Private Function VerificarEnvioPessoas(ByVal pessoas As IEnumerable(Of Pessoa)) As Boolean
        If Not ExcluirPessoas(pessoas) Then Return False
        If Not EnviarHorarios() Then Return False
        If Not EnviarPessoas(pessoas) Then Return False
        RaiseEvent Mensagem("..." & pessoas.Count.ToString & " " & traducao.TraduzPalavra("pessoas enviadas").ToLower() & ".")
        Return True
    End Function

    ''' <summary>
    ''' Reads all device users and deletes those whose code is not among pessoas; Except compares by
    ''' Codigo through Pessoa's Equals and GetHashCode and also drops duplicates. Each delete row is
    ''' built like an upload row, with the device user's code in Pin, CardNo and Password. With
    ''' nothing to delete it returns True without a delete call.
    ''' </summary>
    Private Function ExcluirPessoas(ByVal pessoas As IEnumerable(Of Pessoa)) As Boolean
        Dim rows As New List(Of String)

        Dim buffer As Byte() = New Byte(BUFFER_SIZE - 1) {}
        Dim codigoRetorno As Integer = GetDeviceData(m_handle, buffer, BUFFER_SIZE, "user", "*", "", "")

        If codigoRetorno < 0 Then Return False

        Dim linhas As String() = System.Text.Encoding.ASCII.GetString(buffer).Replace(vbNullChar, "").Replace(vbLf, "").Split(vbCr)
        Dim listaEquipamento As New List(Of Pessoa)

        For i As Integer = 1 To linhas.Length - 2
            Dim campos As String() = linhas(i).Split(",")
            Dim pessoa As New Pessoa
            ' Field 1 of each user line is taken as the code.
            pessoa.Codigo = campos(1)
            listaEquipamento.Add(pessoa)
        Next

        Dim resultado = listaEquipamento.Except(pessoas)

        For Each item In resultado
            rows.Add(MontarEstruturaEnvioPessoas(item))
        Next

        If rows.Count = 0 Then Return True

        Dim info = String.Join(vbCrLf, rows)
        codigoRetorno = DeleteDeviceData(Me.m_handle, "user", info, "")

        If codigoRetorno < 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Replaces every timezone on the device with a single timezone 1: each weekday and the three
    ''' holiday sets get Time1 2359 and zero for Time2 and Time3, all sent as one row.
    ''' </summary>
    Private Function EnviarHorarios() As Boolean

        Dim codigo = DeleteDeviceData(Me.m_handle, "timezone", "", "")

        If codigo < 0 Then
            Return False
        End If

        Dim sb As New System.Text.StringBuilder
        sb.AppendFormat("TimezoneId={0}{1}", "1", vbTab)
        sb.AppendFormat("SunTime1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("SunTime2={0}{1}", "0", vbTab)
        sb.AppendFormat("SunTime3={0}{1}", "0", vbTab)
        sb.AppendFormat("MonTime1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("MonTime2={0}{1}", "0", vbTab)
        sb.AppendFormat("MonTime3={0}{1}", "0", vbTab)
        sb.AppendFormat("TueTime1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("TueTime2={0}{1}", "0", vbTab)
        sb.AppendFormat("TueTime3={0}{1}", "0", vbTab)
        sb.AppendFormat("WedTime1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("WedTime2={0}{1}", "0", vbTab)
        sb.AppendFormat("WedTime3={0}{1}", "0", vbTab)
        sb.AppendFormat("ThuTime1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("ThuTime2={0}{1}", "0", vbTab)
        sb.AppendFormat("ThuTime3={0}{1}", "0", vbTab)
        sb.AppendFormat("FriTime1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("FriTime2={0}{1}", "0", vbTab)
        sb.AppendFormat("FriTime3={0}{1}", "0", vbTab)
        sb.AppendFormat("SatTime1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("SatTime2={0}{1}", "0", vbTab)
        sb.AppendFormat("SatTime3={0}{1}", "0", vbTab)
        sb.AppendFormat("Hol1Time1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("Hol1Time2={0}{1}", "0", vbTab)
        sb.AppendFormat("Hol1Time3={0}{1}", "0", vbTab)
        sb.AppendFormat("Hol2Time1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("Hol2Time2={0}{1}", "0", vbTab)
        sb.AppendFormat("Hol2Time3={0}{1}", "0", vbTab)
        sb.AppendFormat("Hol3Time1={0}{1}", 2359.ToString(), vbTab)
        sb.AppendFormat("Hol3Time2={0}{1}", "0", vbTab)
        sb.AppendFormat("Hol3Time3={0}{1}", "0", vbTab)

        codigo = SetDeviceData(Me.m_handle, "timezone", sb.ToString, "")

        If codigo < 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sends the Ativo and Livre people as user rows in one call, then one userauthorize row for
    ''' each person in the list, whatever the state. Returns True without any call when no one
    ''' qualifies.
    ''' </summary>
    Private Function EnviarPessoas(ByVal pessoas As IEnumerable(Of Pessoa)) As Boolean

        Dim users As New List(Of String)
        Dim horarios As New List(Of String)

        For Each pessoa In pessoas
            If pessoa.Estado = TipoEstadoPessoa.Ativo Or
               pessoa.Estado = TipoEstadoPessoa.Livre Then
                users.Add(MontarEstruturaEnvioPessoas(pessoa))
            End If
        Next

        If users.Count = 0 Then Return True

        Dim info = String.Join(vbCrLf, users)
        Dim codigo = SetDeviceData(Me.m_handle, "user", info, "")

        If codigo < 0 Then
            Return False
        End If

        For Each pessoa In pessoas
            horarios.Add(MontarEstruturaEnvioPessoasHorarios(pessoa))
        Next

        If horarios.Count = 0 Then Return True

        Dim info2 = String.Join(vbCrLf, horarios)
        codigo = SetDeviceData(Me.m_handle, "userauthorize", info2, "")

        If codigo < 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds one tab-separated user row with the code in Pin, CardNo and Password; a missing
    ''' validity date goes as 0 and a set one as yyyyMMdd. Code 123 with no dates gives Pin=123,
    ''' CardNo=123, Password=123, StartTime=0 and EndTime=0, each followed by a tab.
    ''' </summary>
    Private Function MontarEstruturaEnvioPessoas(ByVal pessoa As Pessoa) As String
        Dim sb As New System.Text.StringBuilder
        sb.AppendFormat("Pin={0}{1}", pessoa.Codigo, vbTab)
        sb.AppendFormat("CardNo={0}{1}", pessoa.Codigo, vbTab)
        sb.AppendFormat("Password={0}{1}", pessoa.Codigo, vbTab)

        If pessoa.ValidadeIni Is Nothing Then
            sb.AppendFormat("StartTime={0}{1}", 0, vbTab)
        Else
            sb.AppendFormat("StartTime={0}{1}", pessoa.ValidadeIni.Value.ToString("yyyyMMdd"), vbTab)
        End If

        If pessoa.ValidadeFim Is Nothing Then
            sb.AppendFormat("EndTime={0}{1}", 0, vbTab)
        Else
            sb.AppendFormat("EndTime={0}{1}", pessoa.ValidadeFim.Value.ToString("yyyyMMdd"), vbTab)
        End If

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Gives the person door rights under timezone 1 with door id 15, the same for every person.
    ''' </summary>
    Private Function MontarEstruturaEnvioPessoasHorarios(ByVal pessoa As Pessoa) As String
        Dim sb As New System.Text.StringBuilder
        sb.AppendFormat("Pin={0}{1}", pessoa.Codigo, vbTab)
        sb.AppendFormat("AuthorizeTimezoneId={0}{1}", "1", vbTab)
        sb.AppendFormat("AuthorizeDoorId={0}{1}", "15", vbTab)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Looks up the employee id for an identifier, doubling single quotes so the value stays inside
    ''' the SQL literal and turning Nothing into an empty string. Returns 0 when no row matches, as
    ''' Nothing converts to 0 for an Integer.
    ''' </summary>
    Private Function BuscarPessoaId(ByVal nIdentificador As String) As Integer
        Dim bd As BancoDeDados = BancoDeDados.RetornarSessao
        Using dt = bd.RetornaTabela("SELECT id FROM funcionarios WHERE n_identificador = '" & If(nIdentificador, "").Replace("'", "''") & "'")
            If dt.Rows.Count > 0 Then Return CInt(dt.Rows(0).Item("id"))
        End Using
        Return Nothing
    End Function

    Private Function BuscarPessoaIdPelaTemplate(ByVal templateCodigo As String) As Integer
        Dim bd As BancoDeDados = BancoDeDados.RetornarSessao
        Using dt = bd.RetornaTabela("SELECT p.n_identificador FROM funcionarios_digitais pd left join funcionarios p on pd.funcionario_id = p.id where template_codigo = '" & If(templateCodigo, "").Replace("'", "''") & "'")
            If dt.Rows.Count > 0 Then Return CInt(dt.Rows(0).Item("matricula_digital"))
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the stored template, the owner's identifier and the code for one template code. The
    ''' left join still returns the template when no employee matches, with n_identificador null.
    ''' Quotes are doubled as in BuscarPessoaId.
    ''' </summary>
    Private Function BuscarDadosPessoa(ByVal templateCodigo As String) As DataTable
        Dim bd As BancoDeDados = BancoDeDados.RetornarSessao
        Dim sb As New StringBuilder
        sb.Append("SELECT pd.template, p.n_identificador, ")
        sb.Append("pd.template_codigo ")
        sb.Append("FROM funcionarios_digitais pd ")
        sb.Append("LEFT JOIN funcionarios p ON pd.funcionario_id = p.id ")
        sb.Append("WHERE pd.template_codigo = '")
        sb.Append(If(templateCodigo, "").Replace("'", "''"))
        sb.Append("'")

        Return bd.RetornaTabela(sb.ToString)
    End Function


#End Region

End Class
