' TrixZK's jobs over TCP/IP, through Aplicacao and TrixZK as the forms join them, against the
' zkemkeeper stand-in's device file.
Imports System.IO

Public Class EquipamentoRedeTests
    Implements IDisposable

    Private ReadOnly _ambiente As New Ambiente("TrixZK")
    Private Const DISPOSITIVO As String = "127.0.0.1-4370.txt"

    Public Sub New()
        Dim sessao = Aplicacao.RetornarSessao()
        sessao.CaminhoAplicacao = _ambiente.Pasta
        sessao.CodigoEquipamento = 1
        sessao.EhLinhaZk = False
        File.WriteAllLines(_ambiente.Pasta & "00001.cfg", {"tipo_comunicacao=1", "endereco_ip=127.0.0.1", "porta=4370", "chave_comunicacao=0"})
        ' The device keys map to the values checked in the first test: DSM to ModoSensor, ODD to
        ' AtrasoSensor, DoorSensorTimeout to AlarmeSensor, ERRTimes to NumeroErrosAlarme, LockOn
        ' to Rele and PINWidth to TamanhoNumeroId. StrInfo1 is the manufacture date, SerialNumber
        ' the serial, and Status8 the user capacity shown in the status.
        File.WriteAllLines(DISPOSITIVO, {"DSM=1", "ODD=10", "DoorSensorTimeout=20", "ERRTimes=3", "LockOn=5", "PINWidth=8", "Platform=ZEM510",
                                         "Status21=0", "Status22=0", "Status8=3000", "Status9=100000", "Status7=1500",
                                         "StrInfo1=25-12-2019 08:30:00", "SerialNumber=ABC123", "Firmware=Ver 6.60"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _ambiente.Dispose()
    End Sub

    Private Shared Function Linha(id As String, nome As String, Optional senha As String = "", Optional provisorio As String = "") As String
        ' Builds one fixed-column fun_sai.txt line. The identifier is zero-padded to 20, then come
        ' 4 spaces, the name in 50 columns, an 11-character field, 11 spaces, the password
        ' zero-padded to 6, 3 spaces, and the provisional number zero-padded to 20. For example,
        ' id 123 becomes 00000000000000000123.
        Return id.PadLeft(20, "0"c) & Space(4) & nome.PadRight(50) & "12345678901" & Space(11) & senha.PadLeft(6, "0"c) & Space(3) & provisorio.PadLeft(20, "0"c)
    End Function

    Private Shared Function Estado() As String()
        ' Reads the device file afresh on each call, so an assert sees what the last operation
        ' wrote.
        Return File.ReadAllLines(DISPOSITIVO)
    End Function

    <Fact>
    Public Sub ReceberConfiguracoes_TrazOpcoesDoEquipamentoEGuardaNoArquivo()
        Dim equipamento = Aplicacao.RetornarSessao.CriarObjetoComunicacao()

        Assert.False(equipamento.ReceberConfiguracoes().ErroComunicacao)
        ' The values are saved into 00001.cfg. A second object created from the session reads them
        ' back, which shows they survive the round trip through the file.
        equipamento.SalvarConfiguracoesNoArquivo()

        Dim lido = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        Assert.Equal({1, 10, 20, 3, 5, 8}, {CInt(lido.ModoSensor), lido.AtrasoSensor, lido.AlarmeSensor, lido.NumeroErrosAlarme, lido.Rele, CInt(lido.TamanhoNumeroId)})
        Assert.Equal("127.0.0.1", lido.EnderecoIp)
        Assert.False(lido.EhBioFace)
    End Sub

    <Fact>
    Public Sub TelaDeConfiguracoes_MostraOQueOArquivoGuarda()
        Using tela As New frmCONFIGURACOES
            tela.Show()
            Application.DoEvents()
            ' The form fills itself from 00001.cfg: tipo_comunicacao=1 arrives as a Byte
            ' SelectedValue.
            Assert.Equal(CByte(1), tela.cboTIPO_COMUNICACAO.SelectedValue)
            Assert.Equal("127.0.0.1", tela.txtENDERECO_IP.Text)
            Assert.Equal("6.3.1.34", tela.lblVERSAO.Text)
            tela.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TelaDeConfiguracoes_ListaOStatusDoEnderecoNaTelaEGuardaOQueNaoFoiEnviado()
        ' The device file is renamed to the .3 address, so the address kept in 00001.cfg has no
        ' device and only the typed address answers.
        File.Move(DISPOSITIVO, "127.0.0.3-4370.txt")
        ' Every dialog is answered No, which is how Concluir's offer to send is declined. Textos
        ' records the three messages in order.
        Using respostas As New Mensagens(DialogResult.No)
            Using tela As New frmCONFIGURACOES
                tela.Show()
                Application.DoEvents()
                tela.txtENDERECO_IP.Text = "127.0.0.3"
                ' The link handler is called directly with Nothing arguments. The typed address is
                ' not saved when the form closes, since the next form still targets the address in
                ' 00001.cfg.
                GetType(frmCONFIGURACOES).GetMethod("lnkLISTAR_STATUS_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tela, {Nothing, Nothing})
                tela.Close()
            End Using

            ' The send fails, as no device answers at 127.0.0.1; Concluir still offers the change, and
            ' saves it when the user declines to send it.
            Using tela As New frmCONFIGURACOES
                tela.Show()
                Application.DoEvents()
                tela.nudRELE.Value = 9
                tela.btnENVIAR.PerformClick()
                ' The send fails, yet the changed Rele stays pending. Concluir asks, receives No,
                ' and saves the value to the file.
                tela.btnCONCLUIR.PerformClick()
            End Using
            Assert.Equal({"Status recebido com êxito", "Falha ao conectar com o equipamento", "Algumas configurações foram alteradas. Deseja enviá-las agora ao equipamento?"}, respostas.Textos)
        End Using
        ' A fresh object reads Rele 9 from the saved 00001.cfg.
        Assert.Equal(9, Aplicacao.RetornarSessao.CriarObjetoComunicacao().Rele)
    End Sub

    <Fact>
    Public Sub EnviarConfiguracoes_GravaOpcoesNovaChaveEReinicia()
        Dim equipamento = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        equipamento.ModoSensor = 0
        equipamento.Rele = 9
        ' The new key is written to the device as CommPwd. It becomes ChaveDeComunicacao only
        ' after the send succeeds.
        equipamento.NovaChaveDeComunicacao = "77"

        Assert.False(equipamento.EnviarConfiguracoes().ErroComunicacao)

        ' Besides the options set here, the send writes WorkCode=0 and restarts the device once,
        ' as Restarts=1 shows.
        Assert.Contains("DSM=0", Estado())
        Assert.Contains("LockOn=9", Estado())
        Assert.Contains("WorkCode=0", Estado())
        Assert.Contains("CommPwd=77", Estado())
        Assert.Contains("Restarts=1", Estado())
        Assert.Equal("77", equipamento.ChaveDeComunicacao)
    End Sub

    <Fact>
    Public Sub Conectar_SemEquipamentoNoEnderecoFalha()
        Dim equipamento = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        ' The changed address names a device file that does not exist, so connecting fails with
        ' the message checked below.
        equipamento.EnderecoIp = "127.0.0.2"

        Dim resposta = equipamento.ReceberConfiguracoes()

        Assert.True(resposta.ErroComunicacao)
        Assert.Equal("Falha ao conectar com o equipamento", resposta.MensagemErro)
    End Sub

    <Fact>
    Public Sub ReceberStatus_ListaContagensDataDeFabricacaoECapacidades()
        ' One user line is added, so the user count reads 1.
        File.AppendAllLines(DISPOSITIVO, {"user=5" & vbTab & "Ana" & vbTab & vbTab & "0" & vbTab & "True" & vbTab})
        Dim status As New DataTable

        Assert.False(Aplicacao.RetornarSessao.CriarObjetoComunicacao().ReceberStatusDoEquipamento(status).ErroComunicacao)

        ' Status rows are keyed by the Informação column, with the text in Valor.
        Dim valores = status.Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("Informação")), Function(r) CStr(r("Valor")))
        Assert.Equal("1", valores("No. de Usuários cadastrados"))
        ' StrInfo1's day-month-year is reordered to year/month/day.
        Assert.Equal("2019/12/25 08:30:00", valores("Data de fabricação"))
        Assert.Equal("ABC123", valores("No. serial"))
        Assert.Equal("3000", valores("Capacidade de Usuários"))
    End Sub

    <Fact>
    Public Sub EnviarDataHora_AcertaRelogioDoEquipamento()
        Assert.False(Aplicacao.RetornarSessao.CriarObjetoComunicacao().EnviarDataHora().ErroComunicacao)

        ' "DeviceTime=" is 11 characters long, and the rest is the clock in yyyy-MM-dd HH:mm:ss,
        ' accepted within one minute of now.
        Dim relogio = Estado().Single(Function(l) l.StartsWith("DeviceTime=")).Substring(11)
        Assert.InRange(Date.ParseExact(relogio, "yyyy-MM-dd HH:mm:ss", Nothing), Now.AddMinutes(-1), Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub EnviarFuncionarios_EnviaOsValidosERejeitaOsSemNumero()
        ' A line cut short after the name still gives an employee.
        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {Linha("123", "Ana Lima", "4321", "555"), Linha("", "Sem Número"), Linha("12A", "Letra"), Linha("77", "Curto").Substring(0, 29)})

        ' The lines are read as follows: 123 is valid, with password 4321 and provisional 555. The
        ' empty identifier and 12A are rejected into ListaFuncionariosRejeitados without failing
        ' the batch. The 29-character line holds 20 id columns, 4 spaces and the 5-letter name,
        ' and still sends 77 with an empty password.
        Dim resposta = Aplicacao.RetornarSessao.CriarObjetoComunicacao().EnviarFuncionarios()

        Assert.False(resposta.ErroComunicacao)
        Assert.Equal({"Sem Número", "Letra"}, resposta.ListaFuncionariosRejeitados.Select(Function(f) f.Nome))
        ' Each user line holds id, name, password, 0, True and the id again. Leading zeros are
        ' dropped, so 00000000000000000123 becomes 123.
        Assert.Equal({"user=123" & vbTab & "Ana Lima" & vbTab & "4321" & vbTab & "0" & vbTab & "True" & vbTab & "123", "user=77" & vbTab & "Curto" & vbTab & vbTab & "0" & vbTab & "True" & vbTab & "77"}, Estado().Where(Function(l) l.StartsWith("user=")))
        ' envio_ok.txt gets the 11-character field of each sent employee in order, as zeros when
        ' the line ended before that field.
        Assert.Equal({"12345678901", "00000000000"}, File.ReadAllLines(_ambiente.Pasta & "envio_ok.txt"))
    End Sub

    <Fact>
    Public Sub EnviarFuncionarios_RecusaOLoteQuandoUmPassaDosLimites()
        Dim equipamento = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {Linha("123", "Ana"), Linha("1234567890", "Longo")})
        ' A limit failure rejects the whole batch: 1234567890 has 10 digits, over the limit of 9,
        ' so the valid first line is not sent either.
        Assert.Equal("O campo N° Identificador deve possuir no máximo 9 dígitos", equipamento.EnviarFuncionarios().MensagemErro)

        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {Linha("123", "Ana", "123456")})
        ' The password 123456 has 6 digits, one over the limit.
        Assert.Equal("O campo Senha deve possuir no máximo 5 dígitos", equipamento.EnviarFuncionarios().MensagemErro)

        ' With NProvisorio the provisional number is checked instead; 12345678901 has 11 digits,
        ' over the limit of 10.
        equipamento.TipoNumeroUtilizado = Global.TrixZK.TrixZK.TiposNumero.NProvisorio
        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {Linha("123", "Ana", "", "12345678901")})
        Assert.Equal("O campo N° Provisório deve possuir no máximo 10 dígitos", equipamento.EnviarFuncionarios().MensagemErro)

        ' None of the three refused batches wrote a user.
        Assert.DoesNotContain(Estado(), Function(l) l.StartsWith("user="))
    End Sub

    <Fact>
    Public Sub ReceberMarcacoes_GravaRegistrosELimpaOEquipamento()
        ' A third field of 0 gives E in registros.txt, and 1 gives S.
        File.AppendAllLines(DISPOSITIVO, {"log=123" & vbTab & "1" & vbTab & "0" & vbTab & "2024-03-05 08:01:02" & vbTab & "0",
                                          "log=7" & vbTab & "1" & vbTab & "1" & vbTab & "2024-03-15 17:30:00" & vbTab & "0"})

        Assert.False(Aplicacao.RetornarSessao.CriarObjetoComunicacao().ReceberMarcacoes().ErroComunicacao)

        Assert.Equal({"05/03/2024 08:01:02 E 00000000000000000123 01 L ", "15/03/2024 17:30:00 S 00000000000000000007 01 L "},
                     File.ReadAllLines(_ambiente.Pasta & "registros.txt"))
        ' After a successful receive the device has no log lines left.
        Assert.DoesNotContain(Estado(), Function(l) l.StartsWith("log="))
    End Sub

End Class
