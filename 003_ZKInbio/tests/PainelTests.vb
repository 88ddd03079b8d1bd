' ZKInbio's jobs with the access panel, through BancoDeDados, Comunicacao and the forms as the
' program joins them, against the plcommpro stand-in's panel file.
Imports System.IO

''' <summary>
''' The panel is a text file of key=value lines and tab-separated records, named after the IP and
''' port in the config. The constructor rewrites it, so every test starts from the same panel
''' whatever the previous test left.
''' </summary>
Public Class PainelTests
    Implements IDisposable

    Private ReadOnly _ambiente As New Ambiente("ZKInbio")
    ''' <summary>
    ''' This is a relative path, so the panel file lives in the working directory, not in the
    ''' Ambiente folder, and Dispose leaves it in place.
    ''' </summary>
    Private Const PAINEL As String = "127.0.0.1-4370.txt"
    Private ReadOnly _comunicacao As New Comunicacao
    ''' <summary>
    ''' The config is backslash-separated: device name, IP, port, an empty field, lock count, then
    ''' sensor,verify,drive-time for four doors. Here the name is empty and the lock count is 0.
    ''' </summary>
    Private ReadOnly _dados As New Comunicacao.DadosEquipamento With {.Codigo = "1", .Config = "\127.0.0.1\4370\\0\1,1,0\1,1,0\1,1,0\1,1,0"}

    Public Sub New()
        BancoDeDados.RetornarSessao.CaminhoAplicacao = _ambiente.Pasta
        ' Equipment code 1 gives the saved file its name, 000001.cfg.
        BancoDeDados.RetornarSessao.CodigoEquipamento = 1
        modPRINCIPAL.caminhoAplicacao = _ambiente.Pasta
        File.WriteAllLines(PAINEL, {"DeviceName=inBIO260", "LockCount=2", "Door1SensorType=2", "Door1VerifyType=6", "Door1Drivertime=5",
                                    "Door2SensorType=1", "Door2VerifyType=1", "Door2Drivertime=3", "SerialNumber=DGD9190019050335134",
                                    "ReaderCount=4", "AuxInCount=2", "AuxOutCount=2"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _ambiente.Dispose()
    End Sub

    ''' <summary>
    ''' The panel file is read again on every call, so asserts see what the last Comunicacao call
    ''' wrote.
    ''' </summary>
    Private Shared Function Estado() As String()
        Return File.ReadAllLines(PAINEL)
    End Function

    <Fact>
    Public Sub RecebeConfiguracoes_TrazModeloPortasEVerificacao()
        Assert.False(_comunicacao.RecebeConfiguracoes(_dados).Erro)

        ' The receive fills in the name and lock count 2, door 1 as 2,6,5 and door 2 as 1,1,3 from
        ' the Door1/Door2 keys. Doors 3 and 4 keep 1,1,0.
        Assert.Equal("inBIO260\127.0.0.1\4370\\2\2,6,5\1,1,3\1,1,0\1,1,0", _dados.Config)
        Assert.True(BancoDeDados.RetornarSessao.SalvarDados(_dados))
        ' SalvarDados writes the config to 000001.cfg in the application folder, and TrimEnd drops
        ' the trailing line break.
        Assert.Equal(_dados.Config, File.ReadAllText(_ambiente.Pasta & "000001.cfg").TrimEnd())
    End Sub

    <Fact>
    Public Sub TelaDeConfiguracoes_MostraAPrimeiraPortaGuardada()
        File.WriteAllText(_ambiente.Pasta & "000001.cfg", "inBIO260\127.0.0.1\4370\\2\2,6,5\1,1,3\1,1,0\1,1,0")
        Using tela As New frmCONFIGURACOES
            tela.Show()
            Application.DoEvents()
            ' The combos hold Byte values: door 1's sensor 2 and verify 6 from the saved file.
            Assert.Equal({CByte(2), CByte(6)}, {tela.cboESTADO.SelectedValue, tela.cboVERIFICACAO.SelectedValue})
            tela.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EnviaConfiguracoes_SoDepoisDeReceberGravaIpChavePortasEHorarios()
        ' The device-name field of the config is still empty, so the send is refused with a
        ' request to receive first.
        Assert.StartsWith("Para enviar as configurações", _comunicacao.EnviaConfiguracoes(_dados).Mensagem)

        _dados.Config = "inBIO260\127.0.0.1\4370\\2\2,6,5\1,1,3\1,1,0\1,1,0"
        Assert.False(_comunicacao.EnviaConfiguracoes(_dados).Erro)

        ' IPAddress comes from the config, and the door settings come from its door groups, such
        ' as door 2's drive time 3 and door 1's verify 6.
        Assert.Contains("IPAddress=127.0.0.1", Estado())
        Assert.Contains("Door2ValidTZ=1", Estado())
        Assert.Contains("Door2Drivertime=3", Estado())
        Assert.Contains("Door1VerifyType=6", Estado())
    End Sub

    <Fact>
    Public Sub ReceberStatus_ListaSerialPortasLeitorasEntradasESaidas()
        Dim status As New DataTable

        ' Five label/value rows are taken from SerialNumber, LockCount, ReaderCount, AuxInCount
        ' and AuxOutCount, in that order.
        Assert.False(_comunicacao.ReceberStatus(_dados, status).Erro)

        Assert.Equal({"Número Serial=DGD9190019050335134", "Número de Portas=2", "Número de Leitoras=4", "Número de Entradas Digitais=2", "Número de Saídas Digitais=2"},
                     status.Rows.Cast(Of DataRow).Select(Function(r) r(0) & "=" & r(1)))
    End Sub

    <Fact>
    Public Sub SemPainelNoEndereco_FalhaAoConectar()
        ' With the IP changed, no panel file matches and the connection fails.
        _dados.Config = "\127.0.0.9\4370\\0\1,1,0\1,1,0\1,1,0\1,1,0"
        Assert.Equal("Falha ao conectar", _comunicacao.EnviarDataHora(_dados).Mensagem)
    End Sub

    <Fact>
    Public Sub EnviarDataHora_AcertaORelogioDoPainel()
        Assert.False(_comunicacao.EnviarDataHora(_dados).Erro)

        ' Substring(9) skips the nine characters of "DateTime=".
        Dim relogio = CInt(Estado().Single(Function(l) l.StartsWith("DateTime=")).Substring(9))
        ' Now is taken after the call, and the one-minute margin on each side covers the time the
        ' call took.
        Dim agora = Now
        Assert.InRange(relogio, DataParaInteiro(agora.AddMinutes(-1)), DataParaInteiro(agora.AddMinutes(1)))
    End Sub

    ''' <summary>
    ''' A time is encoded as seconds from 2000, with every month counted as 31 days and a year as
    ''' 372. For 5 March 2024 10:20:30 the value is (24*372 + 2*31 + 4)*86400 + 37230 = 777118830.
    ''' </summary>
    Private Shared Function DataParaInteiro(data As Date) As Integer
        Return ((data.Year - 2000) * 372 + (data.Month - 1) * 31 + data.Day - 1) * 86400 + CInt(data.TimeOfDay.TotalSeconds)
    End Function

    <Fact>
    Public Sub EnviarFuncionarios_TiraQuemSaiuEGravaHorarioUsuariosEAutorizacoes()
        ' The panel starts with users 99 and 5. fun_sai.txt lists 5 and 123, each after eight
        ' spaces as a twelve-digit zero-padded number.
        File.AppendAllLines(PAINEL, {"user" & vbTab & "Pin=99" & vbTab & "CardNo=99", "user" & vbTab & "Pin=5" & vbTab & "CardNo=1"})
        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {Space(8) & "000000000005", Space(8) & "000000000123"})

        Assert.False(_comunicacao.EnviarFuncionarios(_dados).Erro)

        ' Records are compared by their first two tab fields, in file order.
        Dim registros = Estado().Where(Function(l) l.Contains(vbTab)).Select(Function(l) l.Split(CChar(vbTab))(0) & " " & l.Split(CChar(vbTab))(1))
        ' User 99, absent from fun_sai.txt, is gone. Users 5 and 123 each get a user and a
        ' userauthorize record, after one timezone record.
        Assert.Equal({"timezone TimezoneId=1", "user Pin=5", "user Pin=123", "userauthorize Pin=5", "userauthorize Pin=123"}, registros)
        ' User 123's card and password both equal its identifier, and its start and end times are
        ' 0.
        Assert.Contains("user" & vbTab & "Pin=123" & vbTab & "CardNo=123" & vbTab & "Password=123" & vbTab & "StartTime=0" & vbTab & "EndTime=0", Estado())
    End Sub

    <Fact>
    Public Sub EnviarFuncionarios_RecusaIdentificadorComMaisDeNoveDigitos()
        ' Once the zeros are dropped, 1234567890 has ten digits.
        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {Space(8) & "001234567890"})

        Assert.Equal("O campo N° Identificador deve possuir no máximo 9 dígitos", _comunicacao.EnviarFuncionarios(_dados).Mensagem)
        ' The refusal comes before any user record is written.
        Assert.DoesNotContain(Estado(), Function(l) l.StartsWith("user"))
    End Sub

    <Fact>
    Public Sub ReceberRegistros_GravaOsLiberadosELimpaAsTransacoes()
        ' Two transactions are added: Pin 123 with EventType 0 and Pin 77 with EventType 27, at
        ' times encoded as in DataParaInteiro.
        File.AppendAllLines(PAINEL, {"transaction" & vbTab & "Pin=123" & vbTab & "Verified=1" & vbTab & "EventType=0" & vbTab & "Time_second=" & DataParaInteiro(#3/5/2024 10:20:30 AM#),
                                     "transaction" & vbTab & "Pin=77" & vbTab & "Verified=4" & vbTab & "EventType=27" & vbTab & "Time_second=" & DataParaInteiro(#3/5/2024 11:00:00 AM#)})

        Assert.False(_comunicacao.ReceberRegistrosOffline(_dados).Erro)

        ' Only the EventType 0 transaction is written. Its line holds the day 05032024 and the
        ' time 10:20:30 decoded from Time_second, with 123 zero-padded at its start and end.
        Assert.Equal({"00000001230503202410:20:30000000000123"}, File.ReadAllLines(_ambiente.Pasta & "registros.txt"))
        ' Every transaction is cleared from the panel, including the one that was not written.
        Assert.DoesNotContain(Estado(), Function(l) l.StartsWith("transaction"))
    End Sub

    Private Sub CadastrarFuncionario()
        ' Identifier 123 matches the Pin of the panel records, which ties them to employee 1.
        _ambiente.Executar("insert into funcionarios (id, n_identificador, nome) values (1, '123', 'Ana Lima')")
    End Sub

    <Fact>
    Public Sub Digitais_ListaComNomeRecebeNoBancoEnviaEApagaNoPainel()
        CadastrarFuncionario()
        File.AppendAllLines(PAINEL, {"templatev10" & vbTab & "Size=8" & vbTab & "Pin=123" & vbTab & "FingerID=6" & vbTab & "Valid=1" & vbTab & "Template=QUJDREVGR0g="})

        Dim lista As New DataTableListaDigitais
        Assert.False(_comunicacao.ReceberListaDigitais(_dados, lista).Erro)
        ' The name comes from matching Pin 123 to the employee's identifier. The code carries
        ' identifier 123 and finger 6.
        Assert.Equal({"123|Ana Lima|6|ZK-123-6-1"}, lista.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("n_identificador"), r("nome"), r("dedo"), r("template_codigo"))))

        Assert.False(_comunicacao.ReceberDigitais(_dados, lista).Erro)
        Dim banco = _ambiente.Consultar("select funcionario_id, dedo, tipo_biometria, template from funcionarios_digitais")
        ' The template is stored under employee 1, finger 6, type 9.
        Assert.Equal({"1", "6", "9"}, {CStr(banco.Rows(0)(0)), CStr(banco.Rows(0)(1)), CStr(banco.Rows(0)(2))})
        ' The template column holds the Template= text from the panel as ASCII bytes.
        Assert.Equal("QUJDREVGR0g=", Text.Encoding.ASCII.GetString(CType(banco.Rows(0)(3), Byte())))

        Assert.False(_comunicacao.ApagarTodasDigitais(_dados).Erro)
        Assert.DoesNotContain(Estado(), Function(l) l.StartsWith("templatev10"))

        Assert.False(_comunicacao.EnviarDigitais(_dados, lista).Erro)
        ' The record sent has Size=1184, not the 8 that was read, and a user record for Pin 123 is
        ' written alongside it.
        Assert.Contains("templatev10" & vbTab & "Size=1184" & vbTab & "Pin=123" & vbTab & "FingerID=6" & vbTab & "Valid=1" & vbTab & "Template=QUJDREVGR0g=", Estado())
        Assert.Contains(Estado(), Function(l) l.StartsWith("user" & vbTab & "Pin=123"))

        ' ApagarDigitais finds the panel template by the code taken from the list.
        Assert.False(_comunicacao.ApagarDigitais(_dados, New List(Of String) From {"ZK-123-6-1"}).Erro)
        Assert.DoesNotContain(Estado(), Function(l) l.StartsWith("templatev10"))
    End Sub

    <Fact>
    Public Sub ReceberDigitais_GuardaATemplateLidaPorUltimo()
        CadastrarFuncionario()
        modPRINCIPAL.usuarioId = 3
        File.AppendAllLines(PAINEL, {"templatev10" & vbTab & "Size=8" & vbTab & "Pin=123" & vbTab & "FingerID=6" & vbTab & "Valid=1" & vbTab & "Template=ANTIGA"})
        ' This first list is discarded. Only the second read, made after the panel's template
        ' changed, feeds ReceberDigitais.
        _comunicacao.ReceberListaDigitais(_dados, New DataTableListaDigitais)

        ' The finger is enrolled again on the panel, and the list is read again.
        File.WriteAllLines(PAINEL, Estado().Select(Function(l) l.Replace("Template=ANTIGA", "Template=NOVA")))
        Dim lista As New DataTableListaDigitais
        _comunicacao.ReceberListaDigitais(_dados, lista)
        Assert.False(_comunicacao.ReceberDigitais(_dados, lista).Erro)

        ' There is a single row, and it holds the template from the later read.
        Assert.Equal({"NOVA"}, _ambiente.Consultar("select template from funcionarios_digitais").Rows.Cast(Of DataRow).Select(Function(r) Text.Encoding.ASCII.GetString(CType(r(0), Byte()))))
    End Sub

End Class
