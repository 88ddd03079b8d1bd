' TrixZK's fingerprint screen (dig) over TCP/IP: the form joined to psec.dat and to the
' zkemkeeper stand-in's device file, as its user drives it.
Imports System.IO
Imports System.Reflection

Public Class DigitaisTests
    Implements IDisposable

    Private ReadOnly _ambiente As New Ambiente("TrixZK")
    ''' <summary>
    ''' The file name is built from the address and port in 00001.cfg. It is a relative path, so it
    ''' lives in the current directory rather than in the Ambiente folder.
    ''' </summary>
    Private Const DISPOSITIVO As String = "127.0.0.1-4370.txt"

    Public Sub New()
        Aplicacao.RetornarSessao.CaminhoAplicacao = _ambiente.Pasta
        ' Code 1 matches the 00001.cfg written next, which selects TCP/IP and the device file
        ' below.
        Aplicacao.RetornarSessao.CodigoEquipamento = 1
        File.WriteAllLines(_ambiente.Pasta & "00001.cfg", {"tipo_comunicacao=1", "endereco_ip=127.0.0.1", "porta=4370", "chave_comunicacao=0"})
        ' The device starts with one user, 123, and one template on finger 2. The tmp fields are
        ' identifier, finger, a third field of 1, and the template bytes, in the order the asserts
        ' read them back.
        File.WriteAllLines(DISPOSITIVO, {"Platform=ZEM510", "user=123" & vbTab & "Ana Lima" & vbTab & vbTab & "0" & vbTab & "True" & vbTab, "tmp=123" & vbTab & "2" & vbTab & "1" & vbTab & "TEMPLATEANA"})
        _ambiente.Executar("insert into funcionarios (id, n_identificador, nome) values (1, '123', 'Ana Lima'), (2, '5', 'Bruno Reis')")
        ' Employee 5 has two fingerprints in the table. Only the one coded TrixZK- is listed in
        ' the local grid, with a total of 1. The ZK- coded one is neither listed nor deleted, as
        ' the row count after Apagar shows.
        _ambiente.Executar("insert into funcionarios_digitais (funcionario_id, dedo, template, template_codigo) values (2, 0, @p0, 'TrixZK-5-0-1'), (2, 1, @p0, 'ZK-5-1-1')", Text.Encoding.ASCII.GetBytes("ABC"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The cross-thread check is a shared static that the first test switches on. It is
        ' switched off again here so forms built by other tests are not held to it.
        Control.CheckForIllegalCrossThreadCalls = False
        _ambiente.Dispose()
    End Sub

    Private Shared Function Linhas(grade As DataGridView) As String()
        ' Each grid row becomes "identifier name finger", and the placeholder new row is skipped,
        ' so a grid can be compared as an array. Finger 0 shows as A and finger 2 as C.
        Return grade.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) $"{r.Cells("n_identificador").Value} {r.Cells("nome").Value} {r.Cells("dedo").Value}").ToArray()
    End Function

    <Fact>
    Public Sub Tela_ListaRecebeEnviaEApagaDigitais()
        ' The workers must touch the grids only through Invoke: any other access throws.
        Control.CheckForIllegalCrossThreadCalls = True
        Using tela As New frmDIGITAIS
            tela.Show()
            ' Lets messages queued by Show be processed before the grid is read.
            Application.DoEvents()
            Assert.Equal({"5 Bruno Reis A"}, Linhas(tela.dgvLOCAIS))
            Assert.Equal("1", tela.lblTOTAL_BIO_LOCAL.Text)

            ' The asserts come straight after PerformClick, so the listing must already be in
            ' dgvEQUIP and its total label when the click returns.
            tela.btnLISTAR.PerformClick()
            Assert.Equal({"123 Ana Lima C"}, Linhas(tela.dgvEQUIP))
            Assert.Equal("1", tela.lblTOTAL_BIO_EQUIP.Text)

            tela.btnRECEBER.PerformClick()
            Assert.Equal({"123 Ana Lima C", "5 Bruno Reis A"}, Linhas(tela.dgvLOCAIS))
            Assert.Equal("2", tela.lblTOTAL_BIO_LOCAL.Text)
            ' The received template is stored under TrixZK-123-2-1, built from the identifier, the
            ' finger and the third field of the device's tmp line.
            Assert.Equal("TEMPLATEANA", Text.Encoding.ASCII.GetString(CType(_ambiente.Consultar("select template from funcionarios_digitais where template_codigo = 'TrixZK-123-2-1'").Rows(0)(0), Byte())))

            tela.dgvLOCAIS.ClearSelection()
            ' After the receive, the local grid lists 123 first, so row 1 is employee 5.
            tela.dgvLOCAIS.Rows(1).Selected = True
            tela.btnENVIAR.PerformClick()
            ' Sending writes employee 5's finger 0 template to the device and also creates the
            ' user line, whose last field repeats the identifier.
            Assert.Contains("tmp=5" & vbTab & "0" & vbTab & "1" & vbTab & "ABC", File.ReadAllLines(DISPOSITIVO))
            Assert.Contains("user=5" & vbTab & "Bruno Reis" & vbTab & vbTab & "0" & vbTab & "True" & vbTab & "5", File.ReadAllLines(DISPOSITIVO))

            ' "Apagar" after the user confirms.
            GetType(frmDIGITAIS).GetMethod("ApagarDigitaisSistema", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tela, Nothing)
            Assert.Equal({"123 Ana Lima C"}, Linhas(tela.dgvLOCAIS))
            Assert.Equal("1", tela.lblTOTAL_BIO_LOCAL.Text)
            ' Two rows remain: the template received from the device and employee 5's ZK- coded
            ' one.
            Assert.Equal(2, _ambiente.Consultar("select id from funcionarios_digitais").Rows.Count)
            tela.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ApagarDigitais_UmaPeloCodigoOuTodas()
        ' This adds a second template for user 123, on finger 3, so deleting by code must leave it
        ' in place.
        File.AppendAllLines(DISPOSITIVO, {"tmp=123" & vbTab & "3" & vbTab & "1" & vbTab & "OUTRA"})
        Dim equipamento = Aplicacao.RetornarSessao.CriarObjetoComunicacao()

        ' The code's parts are identifier, finger and flag. Deleting TrixZK-123-2-1 removes only
        ' the finger 2 line.
        Assert.False(equipamento.ApagarDigitais(New List(Of String) From {"TrixZK-123-2-1"}).ErroComunicacao)
        Assert.Equal({"tmp=123" & vbTab & "3" & vbTab & "1" & vbTab & "OUTRA"}, File.ReadAllLines(DISPOSITIVO).Where(Function(l) l.StartsWith("tmp=")))
        ' A code for a finger the device lacks reports a communication error.
        Assert.True(equipamento.ApagarDigitais(New List(Of String) From {"TrixZK-123-9-1"}).ErroComunicacao)

        ' Every tmp line is removed, whatever its code.
        Assert.False(equipamento.ApagarTodasAsDigitais().ErroComunicacao)
        Assert.DoesNotContain(File.ReadAllLines(DISPOSITIVO), Function(l) l.StartsWith("tmp="))
    End Sub

    <Fact>
    Public Sub PlataformaTft_UsaAsChamadasSsr()
        ' Platform ZMM220_TFT makes EhPlataformaTFT true. The log line's fields are id, 1, 0,
        ' date-time and 0.
        File.WriteAllLines(DISPOSITIVO, {"Platform=ZMM220_TFT", "Status8=100", "log=A12" & vbTab & "1" & vbTab & "0" & vbTab & "2024-03-05 08:01:02" & vbTab & "0"})
        File.WriteAllLines(_ambiente.Pasta & "fun_sai.txt", {"123".PadLeft(20, "0"c) & Space(4) & "Ana".PadRight(50) & "1".PadLeft(11, "0"c) & Space(40)})
        Dim equipamento = Aplicacao.RetornarSessao.CriarObjetoComunicacao()

        Assert.False(equipamento.EnviarFuncionarios().ErroComunicacao)
        Assert.False(equipamento.ReceberMarcacoes().ErroComunicacao)

        Assert.True(equipamento.EhPlataformaTFT)
        ' A record line holds the day/month/year date, the time, and E for a third log field of 0.
        ' Then comes the id right-aligned in 20 columns: A12 is not numeric, so it is padded with
        ' spaces rather than zeros. The fixed 01 L ends the line.
        Assert.Equal({"05/03/2024 08:01:02 E                  A12 01 L "}, File.ReadAllLines(_ambiente.Pasta & "registros.txt"))

        ' An id longer than registros.txt's 20 columns: nothing is written, and the device keeps
        ' its records.
        Dim registros = {"log=B7" & vbTab & "1" & vbTab & "0" & vbTab & "2024-03-06 08:00:00" & vbTab & "0", "log=" & New String("9"c, 21) & vbTab & "1" & vbTab & "0" & vbTab & "2024-03-06 08:05:00" & vbTab & "0"}
        File.AppendAllLines(DISPOSITIVO, registros)
        ' The 21-digit id fails the whole batch. The valid B7 line is not written either, and
        ' every log line stays on the device.
        Assert.True(equipamento.ReceberMarcacoes().ErroComunicacao)
        Assert.Equal(registros, File.ReadAllLines(DISPOSITIVO).Where(Function(l) l.StartsWith("log=")))
        Assert.Equal({"05/03/2024 08:01:02 E                  A12 01 L "}, File.ReadAllLines(_ambiente.Pasta & "registros.txt"))
    End Sub

    <Fact>
    Public Sub Receber_PodeSerCancelado()
        ' A second template for 123 gives the receive two items, so the status passes through
        ' "Recebendo 1 de 2".
        File.AppendAllLines(DISPOSITIVO, {"tmp=123" & vbTab & "3" & vbTab & "1" & vbTab & "OUTRA"})
        Using respostas As New Mensagens, tela As New frmDIGITAIS
            tela.Show()
            Application.DoEvents()
            tela.btnLISTAR.PerformClick()
            tela.dgvEQUIP.SelectAll()
            ' Cancelar is pressed while the first of the two fingerprints is received.
            AddHandler tela.lblSTATUS_COMUNICACAO.TextChanged, Sub() If tela.lblSTATUS_COMUNICACAO.Text = "Recebendo 1 de 2" Then tela.btnCANCELAR_COMUNICACAO.PerformClick()
            tela.btnRECEBER.PerformClick()

            Assert.Equal({"Processo cancelado"}, respostas.Textos)
            ' The cancel button is left enabled once the cancelled receive returns.
            Assert.True(tela.btnCANCELAR_COMUNICACAO.Enabled)
            tela.Close()
        End Using
        ' Only the fingerprint handled before the cancel reached the database.
        Assert.Equal(1, _ambiente.Consultar("select id from funcionarios_digitais where template_codigo like 'TrixZK-123-%'").Rows.Count)
    End Sub

End Class
