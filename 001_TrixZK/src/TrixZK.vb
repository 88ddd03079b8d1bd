' Drives a biometric time clock through the _dllTrixZk SDK object over serial or TCP/IP, or
' through the TrixZKUsb helper when the transfer uses USB files. It reads and writes device
' settings, sends employees and fingerprint templates, collects punch records and reports device
' status. Most device operations follow the same shape: Conectar sets the key, opens the link and
' disables the device, the SDK calls run inside a Try, and Desconectar re-enables the device and
' closes the link before returning. Results come back as a RespostaOffline whose ErroComunicacao,
' MensagemErro and ComunicacaoCancelada fields the caller checks, and exceptions are logged
' through GravarErro and turned into a message. The public properties are shared state: they are
' loaded from and saved to a key=value file, refreshed from the device by ReceberConfiguracoes,
' and read by the operations, while a cancel flag set by CancelarComunicacao is polled inside the
' long loops.
Imports Secullum.ControlsNet
Imports Secullum.Traducao

Public Class TrixZK

    ''' <summary>
    ''' One SDK object serves every call in the class and holds the open connection between Conectar
    ''' and Desconectar. The ReadAllGLogData, ReadAllUserID and ReadAllTemplate calls are made on it
    ''' before the Get loops that walk their results, so both must run in the same session.
    ''' </summary>
    Private _dllTrixZk As zkemkeeper.CZKEM = New zkemkeeper.CZKEMClass

    ''' <summary>
    ''' Handles the ArquivosUsb transport. Methods delegate to it with
    ''' RetornarSessao.CaminhoArquivoUsb and skip Conectar in that mode, and CancelarComunicacao
    ''' forwards to it.
    ''' </summary>
    Private _trixZkUsb As New TrixZKUsb

    ''' <summary>
    ''' Set by CancelarComunicacao and polled at the top of each item in the send, receive and
    ''' delete loops. The loop that notices it resets it to False, marks ComunicacaoCancelada and
    ''' returns. Nothing clears it when an operation starts, so a cancel issued while no loop is
    ''' running is consumed by the next loop that checks it.
    ''' </summary>
    Private _cancelarComunicacao As Boolean

    ''' <summary>
    ''' Status indexes passed unchanged to GetDeviceStatus, except DataFabricacao, which goes to
    ''' GetDeviceStrInfo.
    ''' </summary>
    Private Enum TipoStatus
        NumeroUsuarios = 2
        NumeroDigitais = 3
        NumeroFaces = 21
        DataFabricacao = 1
        CapacidadeUsuarios = 8
        CapacidadeRegistros = 9
        CapacidadeDigitais = 7
        CapacidadeFaces = 22
    End Enum

    ''' <summary>
    ''' Chooses which employee field EnviarFuncionario sends as the card number: NIdentificador
    ''' sends NumeroIdentificador and NProvisorio sends NumeroProvisorio. NProvisorio also turns on
    ''' the 10-character check in EnviarFuncionarios, and the value is stored in the config file as
    ''' its byte value.
    ''' </summary>
    Public Enum TiposNumero As Byte
        NIdentificador = 0
        NProvisorio = 1
    End Enum

    ''' <summary>
    ''' Defaults apply when no configuration file is read: TCP/IP on port 4370 with key "0", which
    ''' Conectar turns into the integer 0 through CInt. TamanhoNumeroId gets 9 from its own
    ''' initializer, not from here.
    ''' </summary>
    Public Sub New()
        TipoDeComunicacao = TipoComunicacao.TcpIP
        Porta = 4370
        EnderecoIp = String.Empty
        ChaveDeComunicacao = "0"
        NovaChaveDeComunicacao = "0"
        ModoSensor = 2
        AtrasoSensor = 0
        AlarmeSensor = 0
        NumeroErrosAlarme = 0
        Rele = 0
    End Sub

    ''' <summary>
    ''' Asks the SDK object for its version without calling Conectar. versaoSdk is filled through
    ''' the ByRef argument, and resposta carries no error on success.
    ''' </summary>
    Public Function ReceberVersaoSdk(ByRef versaoSdk As String) As RespostaOffline
        Dim resposta As New RespostaOffline

        Try
            If _dllTrixZk.GetSDKVersion(versaoSdk) = False Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao receber versão do SDK")
                Return resposta
            End If
        Catch ex As Exception
            GravarErro(ex)

            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        Return resposta
    End Function

    ''' <summary>
    ''' Fills the caller's table with one row per status value over a connection that is opened and
    ''' closed here.
    ''' </summary>
    Public Function ReceberStatusDoEquipamento(ByRef statusEquipamento As DataTable) As RespostaOffline
        ' The columns are added before connecting, so they exist even when the connection fails. A
        ' table that already has an "Informação" or "Valor" column makes Columns.Add throw before
        ' any Try is reached.
        statusEquipamento.Columns.Add("Informação", GetType(String))
        statusEquipamento.Columns.Add("Valor", GetType(String))

        Dim resposta As RespostaOffline = Conectar()
        If resposta.ErroComunicacao = True Then
            Return resposta
        End If

        Try
            ' CarregarStatusDoEquipamento stops at the first failed query, so rows added before it
            ' stay in the table while an error is returned.
            If CarregarStatusDoEquipamento(statusEquipamento) = False Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao receber status do equipamento")
                Desconectar()
                Return resposta
            End If
        Catch ex As Exception
            GravarErro(ex)

            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        Desconectar()

        Return resposta
    End Function

    ''' <summary>
    ''' Machine number passed to every SDK call and written into registros.txt. It is not saved to
    ''' or read from the configuration file.
    ''' </summary>
    Public Property CodigoEquipamento As Integer
    Public Property TipoDeComunicacao As TipoComunicacao
    Public Property VelocidadePortaCom As Integer
    Public Property Porta As Integer
    Public Property EnderecoIp As String
    Public Property ChaveDeComunicacao As String
    Public Property NovaChaveDeComunicacao As String
    ''' <summary>
    ''' The five sensor and relay values map to the device options DSM, ODD, DoorSensorTimeout,
    ''' ERRTimes and LockOn in EnviarConfiguracoes and ReceberConfiguracoes.
    ''' </summary>
    Public Property ModoSensor As Byte
    Public Property AtrasoSensor As Integer
    Public Property AlarmeSensor As Integer
    Public Property NumeroErrosAlarme As Integer
    Public Property Rele As Integer
    Public Property EhLinhaZk As Boolean
    ''' <summary>
    ''' EhBioFace or EhPlataformaTFT switches the user, template and log calls to the string-ID SSR_
    ''' variants. EhBioFace alone also raises the password limit from 5 to 6.
    ''' </summary>
    Public Property EhBioFace As Boolean
    ''' <summary>
    ''' Overwritten after each successful connection by VerificarPlataformaTFT from the device
    ''' platform name. It is not persisted in the configuration file.
    ''' </summary>
    Public Property EhPlataformaTFT As Boolean
    ''' <summary>
    ''' The same path is read by LerConfiguracoesDoArquivo and overwritten by
    ''' SalvarConfiguracoesNoArquivo.
    ''' </summary>
    Public Property CaminhoArquivoConfiguracao As String

    ''' <summary>
    ''' Reads key=value lines. The key is compared in lower case and the value is everything after
    ''' the first "=", kept untrimmed, so "PORTA=4370" sets Porta. Unknown keys and lines without
    ''' "=" are ignored, and a missing file leaves every property at its current value.
    ''' </summary>
    Public Sub LerConfiguracoesDoArquivo()
        If System.IO.File.Exists(CaminhoArquivoConfiguracao) = False Then
            Return
        End If

        Try
            Using leitorArquivo As New System.IO.StreamReader(CaminhoArquivoConfiguracao)
                While leitorArquivo.EndOfStream = False
                    Dim linhaLida = leitorArquivo.ReadLine()
                    Dim indiceSeparador = linhaLida.IndexOf("="c)

                    If String.IsNullOrEmpty(linhaLida) = False AndAlso indiceSeparador <> -1 Then
                        Dim variavel As String = linhaLida.Substring(0, indiceSeparador).ToLower()
                        Dim valor As String = linhaLida.Substring(indiceSeparador + 1)

                        Select Case variavel
                            Case "tipo_comunicacao"
                                TipoDeComunicacao = CType(CByte(valor), TipoComunicacao)
                            Case "velocidade_porta_com"
                                VelocidadePortaCom = CInt(valor)
                            Case "porta"
                                Porta = CInt(valor)
                            Case "endereco_ip"
                                EnderecoIp = valor
                            Case "chave_comunicacao"
                                ChaveDeComunicacao = valor
                            Case "modo_sensor"
                                ModoSensor = CByte(valor)
                            Case "atraso_sensor"
                                AtrasoSensor = CInt(valor)
                            Case "alarme_sensor"
                                AlarmeSensor = CInt(valor)
                            Case "numero_erros_alarme"
                                NumeroErrosAlarme = CInt(valor)
                            Case "rele"
                                Rele = CInt(valor)
                            Case "eh_bio_face"
                                ' CBool accepts the "True"/"False" text that
                                ' SalvarConfiguracoesNoArquivo writes for this key.
                                EhBioFace = CBool(valor)
                            Case "tamanho_numero"
                                TamanhoNumeroId = CByte(valor)
                            Case "tipo_numero"
                                TipoNumeroUtilizado = CType(CByte(valor), TiposNumero)
                        End Select
                    End If
                End While
            End Using
        Catch ex As Exception
            ' A value that fails conversion, such as "porta=abc", throws inside the loop and lands
            ' here. Reading then stops, so keys on earlier lines stay applied and keys on later
            ' lines are not read.
            GravarErro(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the file with the same thirteen keys LerConfiguracoesDoArquivo understands,
    ''' writing enums as their byte values, so a save followed by a read restores them.
    ''' CodigoEquipamento, NovaChaveDeComunicacao, EhPlataformaTFT and EhLinhaZk are not written.
    ''' Errors are only logged, and the caller gets no signal.
    ''' </summary>
    Public Sub SalvarConfiguracoesNoArquivo()
        Try
            Using escritorArquivo As New System.IO.StreamWriter(CaminhoArquivoConfiguracao, False)
                escritorArquivo.WriteLine("tipo_comunicacao={0}", CByte(TipoDeComunicacao))
                escritorArquivo.WriteLine("velocidade_porta_com={0}", VelocidadePortaCom)
                escritorArquivo.WriteLine("porta={0}", Porta)
                escritorArquivo.WriteLine("endereco_ip={0}", EnderecoIp)
                escritorArquivo.WriteLine("chave_comunicacao={0}", ChaveDeComunicacao)
                escritorArquivo.WriteLine("modo_sensor={0}", ModoSensor)
                escritorArquivo.WriteLine("atraso_sensor={0}", AtrasoSensor)
                escritorArquivo.WriteLine("alarme_sensor={0}", AlarmeSensor)
                escritorArquivo.WriteLine("numero_erros_alarme={0}", NumeroErrosAlarme)
                escritorArquivo.WriteLine("rele={0}", Rele)
                escritorArquivo.WriteLine("eh_bio_face={0}", EhBioFace)
                escritorArquivo.WriteLine("tamanho_numero={0}", TamanhoNumeroId)
                escritorArquivo.WriteLine("tipo_numero={0}", CByte(TipoNumeroUtilizado))
            End Using
        Catch ex As Exception
            GravarErro(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the options one at a time in this order. The first refused option jumps to
    ''' FalhaAoEnviarConfig, which disconnects without restarting, and options already written stay
    ''' on the device. On full success, or after an exception, the device is restarted before
    ''' disconnecting.
    ''' </summary>
    Public Function EnviarConfiguracoes() As RespostaOffline
        Dim resposta As RespostaOffline = Conectar()
        If resposta.ErroComunicacao = True Then
            Return resposta
        End If

        Try
            If _dllTrixZk.SetSysOption(CodigoEquipamento, "DSM", CStr(ModoSensor)) = False Then GoTo FalhaAoEnviarConfig
            If _dllTrixZk.SetSysOption(CodigoEquipamento, "ODD", CStr(AtrasoSensor)) = False Then GoTo FalhaAoEnviarConfig
            If _dllTrixZk.SetSysOption(CodigoEquipamento, "DoorSensorTimeout", CStr(AlarmeSensor)) = False Then GoTo FalhaAoEnviarConfig
            If _dllTrixZk.SetSysOption(CodigoEquipamento, "ERRTimes", CStr(NumeroErrosAlarme)) = False Then GoTo FalhaAoEnviarConfig
            If _dllTrixZk.SetSysOption(CodigoEquipamento, "LockOn", CStr(Rele)) = False Then GoTo FalhaAoEnviarConfig
            ' WorkCode receives the key in use before the change below, because ChaveDeComunicacao
            ' is replaced only after SetDeviceCommPwd succeeds.
            If _dllTrixZk.SetSysOption(CodigoEquipamento, "WorkCode", ChaveDeComunicacao) = False Then GoTo FalhaAoEnviarConfig

            ' CInt throws on a non-numeric new key, and that goes to the Catch. Once the device
            ' accepts the key, ChaveDeComunicacao takes it so the next Conectar authenticates with
            ' it. It reaches the file only if SalvarConfiguracoesNoArquivo is called afterwards.
            If _dllTrixZk.SetDeviceCommPwd(CodigoEquipamento, CInt(NovaChaveDeComunicacao)) Then
                ChaveDeComunicacao = NovaChaveDeComunicacao
            Else
                GoTo FalhaAoEnviarConfig
            End If
        Catch ex As Exception
            GravarErro(ex)

            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        ' The result of RestartDevice is not checked, so resposta reflects only the option writes
        ' and any exception.
        _dllTrixZk.RestartDevice(CodigoEquipamento)
        Desconectar()

        Return resposta

FalhaAoEnviarConfig:
        resposta.ErroComunicacao = True
        resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao enviar configuração")
        Desconectar()
        Return resposta
    End Function

    ''' <summary>
    ''' Reads every value into locals first and copies them into the properties only after all reads
    ''' succeed. A failed read therefore leaves the properties as they were. ChaveDeComunicacao,
    ''' Porta and the other link settings are not read from the device.
    ''' </summary>
    Public Function ReceberConfiguracoes() As RespostaOffline
        Dim valorStatusBioFace As Integer
        Dim valorModoSensor As String = String.Empty
        Dim valorAtrasoSensor As String = String.Empty
        Dim valorAlarmeSensor As String = String.Empty
        Dim numeroErros As String = String.Empty
        Dim valorRele As String = String.Empty
        Dim larguraPin As Byte
        Dim resposta As RespostaOffline = Conectar()
        If resposta.ErroComunicacao = True Then
            Return resposta
        End If

        Try
            If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.CapacidadeFaces, valorStatusBioFace) = False Then
                GoTo FalhaAoReceberConfig
            End If

            ' Face capacity readings above 1,000,000 are treated as 0. A reading of 5000 sets
            ' EhBioFace True, while 0 or 2,000,000 sets it False.
            If valorStatusBioFace > 1000000 Then
                valorStatusBioFace = 0
            End If

            If _dllTrixZk.GetSysOption(CodigoEquipamento, "DSM", valorModoSensor) = False Then
                GoTo FalhaAoReceberConfig
            End If

            If _dllTrixZk.GetSysOption(CodigoEquipamento, "ODD", valorAtrasoSensor) = False Then
                GoTo FalhaAoReceberConfig
            End If

            If _dllTrixZk.GetSysOption(CodigoEquipamento, "DoorSensorTimeout", valorAlarmeSensor) = False Then
                GoTo FalhaAoReceberConfig
            End If

            If _dllTrixZk.GetSysOption(CodigoEquipamento, "ERRTimes", numeroErros) = False Then
                GoTo FalhaAoReceberConfig
            End If

            If _dllTrixZk.GetSysOption(CodigoEquipamento, "LockOn", valorRele) = False Then
                GoTo FalhaAoReceberConfig
            End If

            ' PINWidth becomes TamanhoNumeroId, the identifier length limit that
            ' EnviarFuncionarios enforces.
            larguraPin = CByte(_dllTrixZk.PINWidth)
        Catch ex As Exception
            GravarErro(ex)

            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
            Desconectar()
            Return resposta
        End Try

        EhBioFace = valorStatusBioFace > 0
        ModoSensor = CByte(valorModoSensor)
        AtrasoSensor = CInt(valorAtrasoSensor)
        AlarmeSensor = CInt(valorAlarmeSensor)
        NumeroErrosAlarme = CInt(numeroErros)
        Rele = CInt(valorRele)
        TamanhoNumeroId = larguraPin

        Desconectar()

        Return resposta

FalhaAoReceberConfig:
        resposta.ErroComunicacao = True
        resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao receber configuração")
        Desconectar()
        Return resposta
    End Function

    Public Function EnviarDataHora() As RespostaOffline
        Dim resposta As RespostaOffline = Conectar()

        If resposta.ErroComunicacao = True Then
            Return resposta
        End If

        RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Enviando data e hora"))

        Try
            ' SetDeviceTime receives only the machine number, so the time written is chosen inside
            ' the SDK and not computed here.
            If _dllTrixZk.SetDeviceTime(CodigoEquipamento) = False Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao enviar data e hora")
            End If
        Catch ex As Exception
            GravarErro(ex)

            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        Desconectar()

        Return resposta
    End Function

    ''' <summary>
    ''' Loads employees from fun_sai.txt and moves those with an empty or non-integer identifier to
    ''' a rejected list. It then validates the rest as a group: any over-long identifier,
    ''' provisional number or password aborts before anything is sent. Valid employees go to the USB
    ''' helper, or, over a connection, one by one through EnviarFuncionario after a capacity check.
    ''' envio_ok.txt is written only when all of them went through.
    ''' </summary>
    Public Function EnviarFuncionarios() As RespostaOffline
        Dim listaFuncionarios As New List(Of Funcionario)
        Dim listaFuncionariosRejeitados As New List(Of Funcionario)
        Dim numeroIdentificadorTmp As Integer
        Dim resposta As New RespostaOffline

        RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Enviando funcionários"))

        ' LerFuncionariosDoArquivo runs outside the Try, so a missing or unreadable fun_sai.txt
        ' comes out of this method as an exception.
        For Each funcionario In LerFuncionariosDoArquivo()
            If String.IsNullOrEmpty(funcionario.NumeroIdentificador) Then
                funcionario.MotivoRejeicao = Traducao._traducao.TraduzPalavra("Nº Identificador vazio")
                listaFuncionariosRejeitados.Add(funcionario)
            ElseIf Integer.TryParse(funcionario.NumeroIdentificador, numeroIdentificadorTmp) = False Then
                funcionario.MotivoRejeicao = Traducao._traducao.TraduzPalavra("O campo") & " " & Traducao._traducao.TraduzPalavra("N° Identificador") & " " & Traducao._traducao.TraduzPalavra("deve possuir no máximo") & " 9 " & Traducao._traducao.TraduzPalavra("dígitos").ToLower
                listaFuncionariosRejeitados.Add(funcionario)
            Else
                listaFuncionarios.Add(funcionario)
            End If
        Next

        ' With TamanhoNumeroId at 5, an identifier "123456" (length 6) stops the whole send, not
        ' just that employee, and no rejected list is returned.
        If listaFuncionarios.Find(Function(x) x.NumeroIdentificador IsNot Nothing AndAlso x.NumeroIdentificador.Length > TamanhoNumeroId) IsNot Nothing Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("O campo") & " " & Traducao._traducao.TraduzPalavra("N° Identificador") & " " & Traducao._traducao.TraduzPalavra("deve possuir no máximo") & " " & TamanhoNumeroId.ToString & " " & Traducao._traducao.TraduzPalavra("dígitos").ToLower
            Return resposta
        End If

        If TipoNumeroUtilizado = TiposNumero.NProvisorio Then
            ' The 10-character limit on NumeroProvisorio is checked only when it is the field sent
            ' as the card number.
            If listaFuncionarios.Find(Function(x) x.NumeroProvisorio IsNot Nothing AndAlso x.NumeroProvisorio.Length > 10) IsNot Nothing Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = Traducao._traducao.TraduzPalavra("O campo") & " " & Traducao._traducao.TraduzPalavra("N° Provisório") & " " & Traducao._traducao.TraduzPalavra("deve possuir no máximo") & " 10 " & Traducao._traducao.TraduzPalavra("dígitos").ToLower
                Return resposta
            End If
        End If

        ' The limit depends on EhBioFace only. EhPlataformaTFT is not consulted, and Conectar has
        ' not run yet at this point.
        Dim tamanhoSenha = BuscarTamanhoSenha()
        If listaFuncionarios.Find(Function(x) x.Senha IsNot Nothing AndAlso x.Senha.Length > tamanhoSenha) IsNot Nothing Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("O campo") & " " & Traducao._traducao.TraduzPalavra("Senha") & " " & Traducao._traducao.TraduzPalavra("deve possuir no máximo") & " " & tamanhoSenha.ToString & " " & Traducao._traducao.TraduzPalavra("dígitos").ToLower
            Return resposta
        End If

        ' USB mode skips Conectar, which handles only Serial and TcpIP and would report a
        ' connection failure for any other type.
        If TipoDeComunicacao <> TipoComunicacao.ArquivosUsb Then
            resposta = Conectar()
            If resposta.ErroComunicacao = True Then
                Return resposta
            End If
        End If

        Try
            If TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
                resposta = _trixZkUsb.GravarFuncionarios(listaFuncionarios, RetornarSessao.CaminhoArquivoUsb, TipoNumeroUtilizado)

                If resposta.ErroComunicacao OrElse resposta.ComunicacaoCancelada = True Then
                    Return resposta
                End If

            Else
                Dim numeroUsuariosPermitidos As Integer

                ' The device capacity is read before any employee is written, so an over-capacity
                ' list leaves the device untouched.
                If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.CapacidadeUsuarios, numeroUsuariosPermitidos) = False Then
                    resposta.ErroComunicacao = True
                    resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Não foi possível verificar Status do Equipamento")
                    Desconectar()
                    Return resposta
                End If

                ' For example, 3000 valid employees against a capacity of 2000 return this error
                ' with nothing sent.
                If listaFuncionarios.Count > numeroUsuariosPermitidos Then
                    resposta.ErroComunicacao = True
                    resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Não é possível enviar lista de funcionários pois supera o limite máximo do equipamento")
                    Desconectar()
                    Return resposta
                End If

                For index = 0 To listaFuncionarios.Count - 1

                    ' Employees already sent before a cancel stay on the device, and envio_ok.txt
                    ' is not written.
                    If _cancelarComunicacao Then
                        _cancelarComunicacao = False
                        resposta.ComunicacaoCancelada = True
                        Desconectar()
                        Return resposta
                    End If

                    RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Enviando") & " " & CStr(index + 1) & " " & Traducao._traducao.TraduzPalavra("de") & " " & CStr(listaFuncionarios.Count))

                    ' The first failed employee stops the loop and is reported. Earlier employees
                    ' remain on the device.
                    resposta = EnviarFuncionario(listaFuncionarios(index))
                    If resposta.ErroComunicacao Then
                        Desconectar()
                        Return resposta
                    End If
                Next
            End If

            ' Reached only when every valid employee was accepted. envio_ok.txt is overwritten
            ' with their PIS numbers, and rejected employees are excluded.
            SalvarEnvioOk(listaFuncionarios)

        Catch ex As Exception
            GravarErro(ex)

            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        If TipoDeComunicacao <> TipoComunicacao.ArquivosUsb Then
            Desconectar()
        End If

        ' Attached after the Try, so the rejected list also comes back when an exception was
        ' caught. The early returns above leave it unset.
        resposta.ListaFuncionariosRejeitados = listaFuncionariosRejeitados

        Return resposta
    End Function

    ''' <summary>
    ''' Collects punch records, appends them to registros.txt and only then clears the device log.
    ''' Over USB the records come from the helper and no log is cleared.
    ''' </summary>
    Public Function ReceberMarcacoes() As RespostaOffline
        Dim listaMarcacoes As New List(Of Marcacao)
        Dim resposta As New RespostaOffline

        If TipoDeComunicacao <> TipoComunicacao.ArquivosUsb Then
            resposta = Conectar()
            If resposta.ErroComunicacao = True Then
                Return resposta
            End If
        End If

        RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Recebendo registros"))

        Try
            If TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
                resposta = _trixZkUsb.LerMarcacoes(RetornarSessao.CaminhoArquivoUsb, CodigoEquipamento, listaMarcacoes)

                If resposta.ErroComunicacao OrElse resposta.ComunicacaoCancelada = True Then
                    Return resposta
                End If

            Else

                ' Loads the log before ReceberMarcacao walks it record by record, until
                ' ReceberMarcacao returns False.
                _dllTrixZk.ReadAllGLogData(CodigoEquipamento)

                Dim marcacao As New Marcacao
                While ReceberMarcacao(marcacao)
                    ' A cancel drops the records read so far: nothing is written and the log is
                    ' not cleared, so the same records come back on the next collection.
                    If _cancelarComunicacao Then
                        _cancelarComunicacao = False
                        resposta.ComunicacaoCancelada = True
                        Desconectar()
                        Return resposta
                    End If

                    listaMarcacoes.Add(marcacao)

                    marcacao = New Marcacao
                End While
            End If

            ' With no records, neither registros.txt nor the device log is touched.
            If listaMarcacoes.Count = 0 Then
                RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Não há registros a receber"))
                Desconectar()
                Return resposta
            End If

            RaiseEvent AtualizarStatusComunicacao(CStr(listaMarcacoes.Count) & " " & Traducao._traducao.TraduzPalavra("registros recebidos"))

            ' registros.txt is written before the device log is cleared. A write error goes to the
            ' Catch below, and the records stay on the device for the next collection.
            SalvarMarcacoesNoArquivo(listaMarcacoes)

            If TipoDeComunicacao <> TipoComunicacao.ArquivosUsb Then
                ' When clearing fails, the file is already written and the error stays in
                ' resposta.
                If _dllTrixZk.ClearGLog(CodigoEquipamento) = False Then
                    resposta.ErroComunicacao = True
                    resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao apagar registros")
                End If
            End If
        Catch ex As Exception
            GravarErro(ex)
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        If TipoDeComunicacao <> TipoComunicacao.ArquivosUsb Then
            Desconectar()
        End If

        Return resposta
    End Function

    ''' <summary>
    ''' Over a connection, it first lists the registered users. It then asks for templates of
    ''' fingers 0 to 9 for each user and adds one row per template found, skipping fingers that
    ''' return nothing.
    ''' </summary>
    Public Function ReceberDigitais(ByRef listaDigitais As DataTableListaDigitais) As RespostaOffline
        Dim resposta As New RespostaOffline

        Try
            If TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
                RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Listando biometrias"))
                resposta = _trixZkUsb.LerDigitais(RetornarSessao.CaminhoArquivoUsb, listaDigitais)
            Else
                Dim listaFuncionarios As New List(Of Funcionario)

                resposta = Conectar()

                If resposta.ErroComunicacao Then
                    Return resposta
                End If

                RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Listando biometrias"))

                resposta = ReceberListaFuncionariosCadastrados(listaFuncionarios)

                If resposta.ErroComunicacao OrElse resposta.ComunicacaoCancelada = True Then
                    Desconectar()
                    Return resposta
                End If

                ' Loads the templates before the GetUserTmpExStr calls below read them.
                _dllTrixZk.ReadAllTemplate(CodigoEquipamento)

                For Each funcionario In listaFuncionarios
                    Dim indiceDedo As Integer = 0

                    ' Runs ten times per user, for finger indexes 0 to 9.
                    Do
                        If _cancelarComunicacao Then
                            _cancelarComunicacao = False
                            resposta.ComunicacaoCancelada = True
                            Desconectar()
                            Return resposta
                        End If

                        Dim flag As Integer
                        Dim template As String
                        Dim tamanho As Integer

                        ' The string-ID template call is used on every platform here, unlike
                        ' ApagarDigitais, which picks by platform.
                        If _dllTrixZk.GetUserTmpExStr(CodigoEquipamento, funcionario.NumeroIdentificador, indiceDedo, flag, template, tamanho) Then
                            ' The row key is "TrixZK-<id>-<finger>-<flag>", which ApagarDigitais
                            ' and EnviarDigitais split on "-". Finger 3 of user 57 with flag 1
                            ' gives "TrixZK-57-3-1" and letter Chr(65 + 3) = "D". The template
                            ' text becomes bytes through code page 1252, the same code page
                            ' EnviarDigitais uses to turn them back into text.
                            listaDigitais.IncluirLinha(funcionario.NumeroIdentificador, Chr(65 + indiceDedo), "TrixZK-" & funcionario.NumeroIdentificador & "-" & indiceDedo & "-" & flag, System.Text.Encoding.GetEncoding(1252).GetBytes(template))
                        End If

                        indiceDedo += 1

                    Loop Until indiceDedo > 9
                Next
            End If
        Catch ex As Exception
            GravarErro(ex)

            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        If TipoDeComunicacao <> TipoComunicacao.ArquivosUsb Then
            Desconectar()
        End If

        Return resposta
    End Function

    ''' <summary>
    ''' Each entry must have the TrixZK-&lt;id&gt;-&lt;finger&gt;-&lt;flag&gt; form made by
    ''' ReceberDigitais, and an identifier containing "-" would shift the fields. Deletion stops at
    ''' the first failure, and templates already deleted stay deleted.
    ''' </summary>
    Public Function ApagarDigitais(listaTemplateCodigo As List(Of String)) As RespostaOffline
        Dim resposta As RespostaOffline = Conectar()

        If resposta.ErroComunicacao = True Then
            Return resposta
        End If

        RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Apagando biometrias"))

        Try

            For Each templateCodigo In listaTemplateCodigo

                If _cancelarComunicacao Then
                    _cancelarComunicacao = False
                    resposta.ComunicacaoCancelada = True
                    Desconectar()
                    Return resposta
                End If

                ' For "TrixZK-57-3-1", separados(1) is "57" and separados(2) is "3". A key with
                ' fewer than three parts throws and goes to the Catch.
                Dim separados() As String = templateCodigo.Split("-"c)

                Dim numeroIdentificador = separados(1)
                Dim indiceDedo = CInt(separados(2))

                Dim apagouUmaDigital As Boolean

                ' BioFace and TFT devices take the identifier as text. Others take it as an
                ' integer, and CInt throws for a non-numeric identifier.
                If EhBioFace Or EhPlataformaTFT Then
                    apagouUmaDigital = _dllTrixZk.SSR_DelUserTmp(CodigoEquipamento, numeroIdentificador, indiceDedo)
                Else
                    apagouUmaDigital = _dllTrixZk.DelUserTmp(CodigoEquipamento, CInt(numeroIdentificador), indiceDedo)
                End If

                If apagouUmaDigital = False Then
                    resposta.ErroComunicacao = True
                    resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao apagar biometrias")
                    Desconectar()
                    Return resposta
                End If
            Next

        Catch ex As Exception
            GravarErro(ex)
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        Desconectar()

        Return resposta
    End Function

    Public Function ApagarTodasAsDigitais() As RespostaOffline
        Dim resultado As RespostaOffline = Conectar()

        If resultado.ErroComunicacao = True Then
            Return resultado
        End If

        RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Apagando biometrias"))

        Try
            ' One ClearData call removes the templates without walking the users. Its second
            ' argument is passed as is.
            If _dllTrixZk.ClearData(CodigoEquipamento, 2) = False Then
                resultado.ErroComunicacao = True
                resultado.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao apagar biometrias")
            End If

        Catch ex As Exception
            GravarErro(ex)
            resultado.ErroComunicacao = True
            resultado.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        Desconectar()

        Return resultado
    End Function

    ''' <summary>
    ''' Over a connection, each employee's user record is written through EnviarFuncionario before
    ''' that employee's templates. RefreshData runs once after every template has been written. Over
    ''' USB the whole list goes to the helper.
    ''' </summary>
    Public Function EnviarDigitais(listaFuncionarios As List(Of Funcionario)) As RespostaOffline
        Dim res As New RespostaOffline
        Dim templateBinarioCp1252 As String
        Dim flag As Integer

        Try
            If TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
                RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Enviando biometrias"))
                res = _trixZkUsb.GravarDigitais(RetornarSessao.CaminhoArquivoUsb, listaFuncionarios)
            Else
                res = Conectar()
                If res.ErroComunicacao = True Then
                    Return res
                End If

                RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Enviando biometrias"))

                ' The total across all employees is used only for the progress text.
                Dim quantidadeTotalDigitais As Integer

                For Each func In listaFuncionarios
                    quantidadeTotalDigitais += func.ListaDigitais.Count
                Next

                For Each funcionarioAtual In listaFuncionarios

                    If _cancelarComunicacao Then
                        _cancelarComunicacao = False
                        res.ComunicacaoCancelada = True
                        Desconectar()
                        Return res
                    End If

                    res = EnviarFuncionario(funcionarioAtual)
                    If res.ErroComunicacao Then
                        Desconectar()
                        Return res
                    End If

                    ' In VB a Dim without an initializer inside a loop keeps its value between
                    ' iterations. indexTemplate therefore keeps counting across employees, and the
                    ' progress runs from 1 to the total instead of restarting for each employee.
                    Dim indexTemplate As Integer

                    For Each dedo In funcionarioAtual.ListaDigitais
                        RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Enviando") & " " & CStr(indexTemplate + 1) & " " & Traducao._traducao.TraduzPalavra("de") & " " & CStr(quantidadeTotalDigitais))

                        ' flag comes from the fourth field of the TrixZK-<id>-<finger>-<flag> key,
                        ' while the finger index comes from dedo.Dedo. A key in another form
                        ' throws here and ends in the Catch.
                        flag = CInt(dedo.TemplateCodigo.Split("-"c)(3))
                        templateBinarioCp1252 = System.Text.Encoding.GetEncoding(1252).GetString(dedo.Template)

                        If _dllTrixZk.SetUserTmpExStr(CodigoEquipamento, funcionarioAtual.NumeroIdentificador, dedo.Dedo, flag, templateBinarioCp1252) = False Then
                            res.ErroComunicacao = True
                            res.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao enviar biometrias")

                            Desconectar()
                            Return res
                        End If

                        indexTemplate += 1
                    Next
                Next

                ' A failed refresh reports an error even though the templates were already
                ' written.
                If _dllTrixZk.RefreshData(CodigoEquipamento) = False Then
                    res.ErroComunicacao = True
                    res.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao enviar biometrias")
                End If
            End If
        Catch ex As Exception
            GravarErro(ex)

            res.ErroComunicacao = True
            res.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        If TipoDeComunicacao <> TipoComunicacao.ArquivosUsb Then
            Desconectar()
        End If

        Return res
    End Function

    ''' <summary>
    ''' Serial mode passes Porta as the COM port number together with the machine number and baud
    ''' rate, while TCP mode uses EnderecoIp and Porta. Any other TipoDeComunicacao, such as
    ''' ArquivosUsb, leaves resultadoConexao False and returns a connection failure.
    ''' </summary>
    Private Function Conectar() As RespostaOffline
        Dim resultadoConexao As Boolean
        Dim resposta As New RespostaOffline

        RaiseEvent AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Conectando"))

        ' CInt throws on a non-numeric key, and Conectar has no Try of its own, so the exception
        ' goes to the caller.
        _dllTrixZk.SetCommPassword(CInt(ChaveDeComunicacao))

        Select Case TipoDeComunicacao
            Case TipoComunicacao.Serial
                resultadoConexao = _dllTrixZk.Connect_Com(Porta, CodigoEquipamento, VelocidadePortaCom)
            Case TipoComunicacao.TcpIP
                resultadoConexao = _dllTrixZk.Connect_Net(EnderecoIp, Porta)
        End Select

        If resultadoConexao = False Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao conectar com o equipamento")
        Else
            ' The device stays disabled until Desconectar re-enables it, so a successful Conectar
            ' must be paired with Desconectar. EhPlataformaTFT is refreshed here, before any user
            ' or log call reads it.
            _dllTrixZk.EnableDevice(CodigoEquipamento, False)
            VerificarPlataformaTFT(EhPlataformaTFT)
        End If

        Return resposta
    End Function

    ''' <summary>
    ''' Re-enables the device before closing the link. It does not check either result.
    ''' </summary>
    Private Sub Desconectar()
        _dllTrixZk.EnableDevice(CodigoEquipamento, True)
        _dllTrixZk.Disconnect()
    End Sub

    ''' <summary>
    ''' Runs ten queries in a fixed order and adds one row after each. The first failing query
    ''' returns False with the earlier rows already in the table. Exceptions, including a malformed
    ''' manufacture date, are logged and also return False.
    ''' </summary>
    Private Function CarregarStatusDoEquipamento(ByRef statusEquipamento As DataTable) As Boolean
        Dim valor As Integer
        Dim valorString As String = String.Empty

        Try
            If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.NumeroUsuarios, valor) = False Then
                Return False
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("No. de Usuários cadastrados"), valor.ToString, statusEquipamento)

            If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.NumeroDigitais, valor) = False Then
                Return False
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("No. de Digitais cadastradas"), valor.ToString, statusEquipamento)

            If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.NumeroFaces, valor) = False Then
                Return False
            End If

            ' Face counts above 1,000,000 are shown as 0, and the face capacity below follows the
            ' same rule.
            If valor > 1000000 Then
                valor = 0
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("No. de Faces cadastradas"), valor.ToString, statusEquipamento)

            If _dllTrixZk.GetDeviceStrInfo(CodigoEquipamento, TipoStatus.DataFabricacao, valorString) = False Then
                Return False
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("Data de fabricação"), FormatarDataHoraFabricacao(valorString), statusEquipamento)

            If _dllTrixZk.GetSerialNumber(CodigoEquipamento, valorString) = False Then
                Return False
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("No. serial"), valorString, statusEquipamento)

            If _dllTrixZk.GetFirmwareVersion(CodigoEquipamento, valorString) = False Then
                Return False
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("Versão do Firmware"), valorString, statusEquipamento)

            If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.CapacidadeUsuarios, valor) = False Then
                Return False
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("Capacidade de Usuários"), valor.ToString, statusEquipamento)

            If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.CapacidadeRegistros, valor) = False Then
                Return False
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("Capacidade de Registros"), valor.ToString, statusEquipamento)

            If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.CapacidadeDigitais, valor) = False Then
                Return False
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("Capacidade de Digitais"), valor.ToString, statusEquipamento)

            If _dllTrixZk.GetDeviceStatus(CodigoEquipamento, TipoStatus.CapacidadeFaces, valor) = False Then
                Return False
            End If

            If valor > 1000000 Then
                valor = 0
            End If

            AdicionarLinhaDataTableStatus(Traducao._traducao.TraduzPalavra("Capacidade de Faces"), valor.ToString, statusEquipamento)

        Catch ex As Exception
            GravarErro(ex)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Expects "DD-MM-YYYY time" with a single space and reorders the date part, so "DD-MM-YYYY
    ''' hh:mm" becomes "YYYY/MM/DD hh:mm". Text after a second space is dropped. A value without a
    ''' space, or with fewer than three date parts, throws IndexOutOfRangeException.
    ''' </summary>
    Private Function FormatarDataHoraFabricacao(dataHora As String) As String
        Dim dataHoraSplit() As String = dataHora.Split(" "c)
        Dim ano As String = dataHoraSplit(0).Split("-"c)(2)
        Dim mes As String = dataHoraSplit(0).Split("-"c)(1)
        Dim dia As String = dataHoraSplit(0).Split("-"c)(0)
        Dim sb As New System.Text.StringBuilder

        sb.Append(ano)
        sb.Append("/")
        sb.Append(mes)
        sb.Append("/")
        sb.Append(dia)
        sb.Append(" ")
        sb.Append(dataHoraSplit(1))

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Relies on the "Informação" and "Valor" columns that ReceberStatusDoEquipamento adds before
    ''' loading.
    ''' </summary>
    Private Sub AdicionarLinhaDataTableStatus(descricao As String, valor As String, ByRef statusEquipamento As DataTable)
        Dim linha = statusEquipamento.NewRow

        linha("Informação") = descricao
        linha("Valor") = valor

        statusEquipamento.Rows.Add(linha)
    End Sub

    ''' <summary>
    ''' Raised with translated progress text before connecting and at each step or item. Handlers
    ''' run synchronously on the calling thread, so a slow handler slows the transfer.
    ''' </summary>
    Public Event AtualizarStatusComunicacao(status As String)

    ''' <summary>
    ''' Reads fun_sai.txt from RetornarSessao.CaminhoAplicacao and builds one Funcionario per usable
    ''' line. Nothing here sets Estado or Privilegio.
    ''' </summary>
    Private Function LerFuncionariosDoArquivo() As List(Of Funcionario)
        Dim listaFuncionarios As New List(Of Funcionario)

        Using leitorArquivo As New System.IO.StreamReader(RetornarSessao.CaminhoAplicacao & "fun_sai.txt")
            While leitorArquivo.EndOfStream = False
                Dim linha As String = leitorArquivo.ReadLine()

                ' Lines shorter than 10 characters are skipped entirely.
                If String.IsNullOrEmpty(linha) = False AndAlso linha.Length >= 10 Then
                    Dim funcionario As New Funcionario

                    ' Fixed-width layout of fun_sai.txt: id in columns 0-19, name 24-73, PIS
                    ' 74-84, password 96-101, provisional number 105-124. A shorter line is padded
                    ' with spaces, so the fields it lacks are read as empty.
                    linha = linha.PadRight(105)
                    funcionario.NumeroIdentificador = FuncoesString.TirarZerosEsquerda(linha.Substring(0, 20))
                    funcionario.Nome = linha.Substring(24, 50).Trim
                    ' The PIS is trimmed and zero-padded to 11 characters, so "12345" becomes
                    ' "00000012345".
                    funcionario.Pis = linha.Substring(74, 11).Trim.PadLeft(11, "0"c)
                    funcionario.Senha = FuncoesString.TirarZerosEsquerda(linha.Substring(96, 6))

                    ' The provisional number starts at column 105 and is read only when the line
                    ' reaches it.
                    If linha.Length > 105 Then
                        ' Padding to 125 keeps Substring valid when the line ends somewhere
                        ' between columns 106 and 124.
                        funcionario.NumeroProvisorio = FuncoesString.TirarZerosEsquerda(linha.PadRight(125).Substring(105, 20))
                    End If

                    listaFuncionarios.Add(funcionario)
                End If
            End While
        End Using

        Return listaFuncionarios
    End Function

    ''' <summary>
    ''' Writes one user record on a connection that is already open. It neither connects nor
    ''' disconnects, so callers do both.
    ''' </summary>
    Private Function EnviarFuncionario(funcionario As Funcionario) As RespostaOffline
        Dim res As New RespostaOffline
        Dim ehAtivo As Boolean

        Try
            Dim codigoFuncionario As String

            ' With NProvisorio, a missing provisional number is sent as an empty card number
            ' instead of throwing.
            If TipoNumeroUtilizado = TiposNumero.NIdentificador Then
                codigoFuncionario = funcionario.NumeroIdentificador
            Else
                If funcionario.NumeroProvisorio Is Nothing Then
                    codigoFuncionario = String.Empty
                Else
                    codigoFuncionario = funcionario.NumeroProvisorio
                End If
            End If

            ' SetStrCardNumber takes no machine number or user identifier, so it is called right
            ' before the user write it goes with.
            If _dllTrixZk.SetStrCardNumber(codigoFuncionario) = False Then
                res.ErroComunicacao = True
                res.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao enviar o número do cartão de proximidade do funcionário")
                Return res
            End If

            ' Ativo and Livre employees are sent enabled, and any other Estado is sent disabled.
            ehAtivo = (funcionario.Estado = TipoEstadoFuncionario.Ativo OrElse funcionario.Estado = TipoEstadoFuncionario.Livre)

            Dim resultadoEnvio As Boolean
            ' BioFace and TFT devices take the identifier as text. Others need CInt, which throws
            ' for non-numeric text, and that lands in the Catch.
            If EhBioFace Or EhPlataformaTFT Then
                resultadoEnvio = _dllTrixZk.SSR_SetUserInfo(CodigoEquipamento, funcionario.NumeroIdentificador, funcionario.Nome, funcionario.Senha, funcionario.Privilegio, ehAtivo)
            Else
                resultadoEnvio = _dllTrixZk.SetUserInfo(CodigoEquipamento, CInt(funcionario.NumeroIdentificador), funcionario.Nome, funcionario.Senha, funcionario.Privilegio, ehAtivo)
            End If

            If resultadoEnvio = False Then
                res.ErroComunicacao = True
                res.MensagemErro = Traducao._traducao.TraduzPalavra("Falha ao enviar funcionário")
            End If
        Catch ex As Exception
            GravarErro(ex)

            res.ErroComunicacao = True
            res.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Overwrites envio_ok.txt with one PIS per line. Write errors are only logged.
    ''' </summary>
    Private Sub SalvarEnvioOk(listaFuncionariosEnviados As List(Of Funcionario))
        Try

            Using escritorArquivo As New System.IO.StreamWriter(RetornarSessao.CaminhoAplicacao & "envio_ok.txt", False)
                For Each funcionario In listaFuncionariosEnviados
                    escritorArquivo.WriteLine(funcionario.Pis)
                Next
            End Using

        Catch ex As Exception
            GravarErro(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given Marcacao from the next log record. It returns False when no record is read,
    ''' which ends the caller's loop.
    ''' </summary>
    Private Function ReceberMarcacao(marcacao As Marcacao) As Boolean
        Dim numeroIdentificador As Integer
        Dim numeroIdentificadorStr As String = String.Empty
        Dim modoVerificacao As Integer
        Dim flagTipoEntradaSaida As Integer
        Dim data As String = String.Empty
        Dim ano, mes, dia, hora, minuto, segundo, codigoOperacao As Integer

        If EhBioFace Or EhPlataformaTFT Then

            If _dllTrixZk.SSR_GetGeneralLogData(CodigoEquipamento, numeroIdentificadorStr, modoVerificacao, flagTipoEntradaSaida,
                                                ano, mes, dia, hora, minuto, segundo, codigoOperacao) = False Then
                Return False
            End If

            marcacao.Matricula = numeroIdentificadorStr
            marcacao.Data = New Date(ano, mes, dia)
            ' Each part is padded to two digits, so hour 7, minute 5 and second 9 give "07:05:09".
            marcacao.Hora = hora.ToString("00") & ":" & minuto.ToString("00") & ":" & segundo.ToString("00")

        Else

            ' The date-time text is taken apart by position: characters 0-3 are the year, 5-6 the
            ' month, 8-9 the day and 11-18 the time. The date is rebuilt as day/month/year for
            ' Date.Parse, which reads it in the current culture's date order.
            If _dllTrixZk.GetGeneralLogDataStr(CodigoEquipamento, numeroIdentificador, modoVerificacao, flagTipoEntradaSaida, data) = False Then
                Return False
            End If

            marcacao.Matricula = numeroIdentificador.ToString
            marcacao.Data = Date.Parse(data.Substring(8, 2) & "/" & data.Substring(5, 2) & "/" & data.Substring(0, 4))
            marcacao.Hora = data.Substring(11, 8)

        End If

        ' A flag of 0 marks an entry and any other value marks an exit.
        marcacao.Saida = (flagTipoEntradaSaida <> 0)
        ' Records read here are written with "L" by SalvarMarcacoesNoArquivo, since Negado is set
        ' False.
        marcacao.Negado = False

        Return True
    End Function

    ''' <summary>
    ''' Each line holds the date as dd/MM/yyyy, the time, E or S, the Matricula padded to 20
    ''' characters, the machine number and L or N, each followed by a space, and then a newline. For
    ''' Matricula "123" on machine 1, the tail of an entry reads "E 00000000000000000123 01 L ".
    ''' </summary>
    Private Sub SalvarMarcacoesNoArquivo(listaMarcacoes As List(Of Marcacao))
        Try
            Dim linha As New System.Text.StringBuilder

            ' The file is opened in append mode, so registros.txt grows across runs. All the lines
            ' are built first and written at once, so a failure leaves the file as it was.
            Using escritorArquivo As New System.IO.StreamWriter(RetornarSessao.CaminhoAplicacao & "registros.txt", True)
                For Each marcacao In listaMarcacoes
                    linha.Append(marcacao.Data.ToString("dd/MM/yyyy"))
                    linha.Append(" "c)
                    linha.Append(marcacao.Hora)
                    linha.Append(" "c)
                    If marcacao.Saida Then
                        linha.Append("S ")
                    Else
                        linha.Append("E ")
                    End If

                    If IsNumeric(marcacao.Matricula) Then
                        ' A numeric Matricula is left-padded with zeros to 20 characters, so "123"
                        ' becomes 17 zeros followed by "123". Other values are padded with spaces.
                        ' A Matricula longer than 20 characters makes StrDup throw before anything
                        ' is written, and the error reaches the caller.
                        linha.Append(StrDup(20 - marcacao.Matricula.Length, "0"c))
                    Else
                        linha.Append(StrDup(20 - marcacao.Matricula.Length, " "c))
                    End If

                    linha.Append(marcacao.Matricula)
                    linha.Append(" "c)
                    ' The "00" format pads but does not cut, so 7 gives "07" and 123 gives "123".
                    linha.Append(CodigoEquipamento.ToString("00"))
                    linha.Append(" "c)
                    If marcacao.Negado Then
                        linha.Append("N ")
                    Else
                        linha.Append("L ")
                    End If

                    linha.AppendLine()
                Next
                escritorArquivo.Write(linha.ToString)
            End Using

        Catch ex As Exception
            GravarErro(ex)
            ' Throw with no argument rethrows the same exception after logging, keeping its
            ' original stack trace.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Walks the device's user list after ReadAllUserID and appends to the caller's list. It
    ''' neither connects nor disconnects, so on cancel ReceberDigitais does the disconnect.
    ''' </summary>
    Private Function ReceberListaFuncionariosCadastrados(ByRef listaFuncionarios As List(Of Funcionario)) As RespostaOffline
        Dim resposta As New RespostaOffline
        Dim numeroIdentificadorStr As String = String.Empty
        Dim numeroIdentificador As Integer
        Dim nome As String = String.Empty
        Dim senha As String = String.Empty
        Dim privilegio As Integer
        Dim ehAtivo As Boolean
        Dim funcionarioAtual As Funcionario

        Try

            _dllTrixZk.ReadAllUserID(CodigoEquipamento)

            ' The platform test runs on each pass, picking the string-ID or the integer-ID read
            ' for that record.
            While If(EhBioFace Or EhPlataformaTFT,
                     _dllTrixZk.SSR_GetAllUserInfo(CodigoEquipamento, numeroIdentificadorStr, nome, senha, privilegio, ehAtivo),
                      _dllTrixZk.GetAllUserInfo(CodigoEquipamento, numeroIdentificador, nome, senha, privilegio, ehAtivo))

                If _cancelarComunicacao Then
                    _cancelarComunicacao = False
                    resposta.ComunicacaoCancelada = True
                    Return resposta
                End If

                funcionarioAtual = New Funcionario

                ' Estado below comes back only as Ativo or Desligado, taken from the enabled flag.
                funcionarioAtual.NumeroIdentificador = If(EhBioFace Or EhPlataformaTFT, numeroIdentificadorStr, numeroIdentificador.ToString)
                funcionarioAtual.Nome = nome
                funcionarioAtual.Senha = senha
                funcionarioAtual.Privilegio = CType(privilegio, TipoPrivilegio)
                funcionarioAtual.Estado = If(ehAtivo, TipoEstadoFuncionario.Ativo, TipoEstadoFuncionario.Desligado)

                listaFuncionarios.Add(funcionarioAtual)
            End While
        Catch ex As Exception
            GravarErro(ex)
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação") & ": " & ex.Message
        End Try

        Return resposta
    End Function

    ''' <summary>
    ''' The maximum identifier length that EnviarFuncionarios enforces. It stays at 9 until it is
    ''' set from the file or from the device's PINWidth.
    ''' </summary>
    Public Property TamanhoNumeroId As Byte = 9

    ''' <summary>
    ''' Returns 6 for BioFace devices and 5 otherwise.
    ''' </summary>
    Private Function BuscarTamanhoSenha() As Integer
        If EhBioFace Then
            Return 6
        End If
        Return 5
    End Function

    ''' <summary>
    ''' Conectar passes the property ByRef, so VB copies the result back into it. If GetPlatform
    ''' fails, EhPlataformaTFT keeps its earlier value.
    ''' </summary>
    Private Function VerificarPlataformaTFT(ByRef ehTft As Boolean) As Boolean
        Dim plataforma = ""
        If _dllTrixZk.GetPlatform(CodigoEquipamento, plataforma) Then
            ' String.Contains is an ordinal, case-sensitive match, so only an upper-case "TFT" in
            ' the platform name sets the flag, and any other name sets it False.
            ehTft = plataforma.Contains("TFT")
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Defaults to NIdentificador, the enum's zero value, until it is read from the file.
    ''' </summary>
    Public Property TipoNumeroUtilizado As TiposNumero

    ''' <summary>
    ''' The cancel is forwarded to the USB helper only in ArquivosUsb mode. The flag is set in every
    ''' mode, and the SDK loops check it.
    ''' </summary>
    Public Sub CancelarComunicacao()
        If TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
            _trixZkUsb.CancelarComunicacao()
        End If
        _cancelarComunicacao = True
    End Sub

End Class
