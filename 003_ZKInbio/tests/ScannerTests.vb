' Fingerprint enrollment (cad_dig) with the scanner stand-in: the finger on the scanner is the
' image file that ZKFP_DEDO names, made here.
Imports System.IO
Imports ZKFPEngXControl

''' <summary>
''' The scanner reads the image file named by the ZKFPEngX.VARIAVEL_DEDO environment variable, which
''' Dedo writes. Environment variables are process-wide, so Dispose clears it.
''' </summary>
Public Class ScannerTests
    Implements IDisposable

    Private ReadOnly _ambiente As New Ambiente("ZKInbio")

    Public Sub New()
        BancoDeDados.RetornarSessao.CaminhoAplicacao = _ambiente.Pasta
        modPRINCIPAL.usuarioId = 3
        modPRINCIPAL.funcionarioId = 1
        _ambiente.Executar("insert into usuarios (id, nome) values (3, 'Supervisor')")
        _ambiente.Executar("insert into funcionarios (id, n_identificador, nome) values (1, '123', 'Ana Lima')")
        _ambiente.Executar("insert into configs (nome, valor) values ('PastaDigitais', @p0)", _ambiente.Arquivo("imagens") & "/")
        Directory.CreateDirectory(_ambiente.Arquivo("imagens"))
        ' Tests that never call Dedo capture this full-contrast ring finger, as the first capture
        ' in the CapturarDigital test does.
        Dedo(Aneis(1))
    End Sub

    ' A finger of rings; a lighter press (smaller intensidade) gives a poorer image of it.
    Private Shared Function Aneis(intensidade As Double) As Func(Of Integer, Integer, Double)
        ' The rings are centred on (64, 64) and repeat every 2π·3 ≈ 18.8 pixels of radius. With
        ' intensidade 0.6 the grey stays between 51 and 204.
        Return Function(x, y) intensidade * Math.Sin(Math.Sqrt((x - 64) ^ 2 + (y - 64) ^ 2) / 3)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The variable is cleared before the folder holding the image is disposed.
        Environment.SetEnvironmentVariable(ZKFPEngX.VARIAVEL_DEDO, Nothing)
        _ambiente.Dispose()
    End Sub

    ' Puts on the scanner a finger whose grey level at (x, y) is nivel(x, y), from -1 to 1.
    Private Sub Dedo(nivel As Func(Of Integer, Integer, Double))
        Dim arquivo = _ambiente.Arquivo("dedo.png")
        Using imagem As New Bitmap(128, 128)
            For x = 0 To 127
                For y = 0 To 127
                    ' A level of -1 gives grey 0 and a level of 1 gives 255. A level of 0 gives
                    ' 127.5, which CInt rounds to the even 128. A level outside -1..1 would give
                    ' FromArgb a value out of 0..255, which throws.
                    Dim cinza = CInt(127.5 + 127.5 * nivel(x, y))
                    imagem.SetPixel(x, y, Color.FromArgb(cinza, cinza, cinza))
                Next
            Next
            imagem.Save(arquivo, Imaging.ImageFormat.Png)
        End Using
        Environment.SetEnvironmentVariable(ZKFPEngX.VARIAVEL_DEDO, arquivo)
    End Sub

    <Fact>
    Public Sub Tela_IncluiAlteraEExcluiUmaDigital()
        Using tela As New frmPESSOA_DIGITAIS
            tela.Show()
            Application.DoEvents()

            Dedo(Aneis(0.6))
            tela.btnINCLUIR.PerformClick()
            tela.cmdCAPTURAR.PerformClick()
            ' The same finger pressed more lightly: it matches, with a lower quality, so the first
            ' capture stays the best one.
            Dedo(Aneis(0.53))
            tela.cmdCAPTURAR.PerformClick()
            ' Each capture adds four controls to the panel, eight for two captures. Indexes 3 and
            ' 7 therefore hold the quality of the first and the second capture.
            Dim qualidades = {CInt(tela.pnlDIG_CAPS.Controls(3).Text), CInt(tela.pnlDIG_CAPS.Controls(7).Text)}
            ' The lighter press must still reach 70 and stay below the first capture's quality.
            Assert.InRange(qualidades(1), 70, qualidades(0) - 1)
            tela.cmdCAP_OK.PerformClick()
            tela.btnDIG_OK.PerformClick()

            Dim gravada = _ambiente.Consultar("select id, template_codigo, dedo, template_qualidade, inclusao_usu_id from funcionarios_digitais").Rows(0)
            ' The code is built from identifier 123 and finger 0. The stored quality is that of
            ' the first capture, the best one. User 3 is recorded as the includer.
            Assert.Equal({"ZK-123-0", "0", qualidades(0).ToString(), "3"}, {CStr(gravada(1)), CStr(gravada(2)), CStr(gravada(3)), CStr(gravada(4))})
            ' One image is written per capture, numbered in capture order.
            Assert.Equal({gravada(0) & "-0.png", gravada(0) & "-1.png"}, Directory.GetFiles(_ambiente.Arquivo("imagens")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Equal("A", tela.dgvLISTA_DIGITAIS.Rows(0).Cells("dedo_nome").Value)

            tela.btnALTERAR.PerformClick()
            Assert.Equal("ZK-123-0", tela.txtCODIGO.Text)
            ' The includer shown begins with the name of user 3.
            Assert.StartsWith("Supervisor - ", tela.txtINCLUIDO.Text)
            tela.btnDIG_OK.PerformClick()
            ' Saving the edit adds no capture: the thumbnails are still the two captures'.
            Assert.Equal(8, tela.pnlDIG_CAPS.Controls.Count)
            Assert.Equal("3", CStr(_ambiente.Consultar("select alteracao_usu_id from funcionarios_digitais").Rows(0)(0)))

            tela.btnEXCLUIR.PerformClick()
            ' Deleting all fingers removes the row and its image files.
            tela.optEXC_TODAS.Checked = True
            tela.btnEXC_OK.PerformClick()
            Assert.Equal(0, _ambiente.Consultar("select id from funcionarios_digitais").Rows.Count)
            Assert.Empty(Directory.GetFiles(_ambiente.Arquivo("imagens")))
            tela.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ApagarUltima_EscolheAMelhorDasQueFicamELiberaOLimite()
        Using respostas As New Mensagens, tela As New frmPESSOA_DIGITAIS
            tela.Show()
            Application.DoEvents()
            tela.btnINCLUIR.PerformClick()
            Dedo(Aneis(0.53))
            ' Nine equal light captures come first, then the best one as the tenth.
            For i = 1 To 9
                tela.cmdCAPTURAR.PerformClick()
            Next
            ' The tenth capture, the best one, reaches the limit and is deleted.
            Dedo(Aneis(0.6))
            tela.cmdCAPTURAR.PerformClick()
            ' After ten captures the capture button is disabled.
            Assert.False(tela.cmdCAPTURAR.Enabled)
            tela.btnAPAGAR_ULTIMA.PerformClick()

            ' Deleting the last capture frees a slot and re-enables capturing.
            Assert.True(tela.cmdCAPTURAR.Enabled)
            tela.cmdCAP_OK.PerformClick()
            ' The nine remaining captures are the same image, and the quality kept is that of the
            ' first.
            Assert.Equal(tela.pnlDIG_CAPS.Controls(3).Text, tela.txtQUALIDADE.Text)
            tela.btnDIG_FECHAR.PerformClick()
            tela.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CapturarDigital_RecusaOutroDedoImagemRuimESemScanner()
        Dim scanner As New ScannerDigitais
        ' Nothing as the previous template makes this a first capture, with nothing to compare
        ' against.
        Dim primeira = scanner.CapturarDigital(Nothing)
        Assert.False(primeira.Falha)
        Assert.InRange(primeira.Qualidade, 70, 100)
        ' Passing the first template makes the new capture be compared with it, and the same
        ' finger passes.
        Assert.False(scanner.CapturarDigital(primeira.Template).Falha)

        ' Vertical stripes instead of rings form a different finger.
        Dedo(Function(x, y) Math.Sin(x / 2))
        Assert.Equal("Digital não é semelhante à última informada", scanner.CapturarDigital(primeira.Template).MensagemFalha)

        ' A fine checkerboard at low contrast is refused for its quality.
        Dedo(Function(x, y) If((x + y) Mod 2 = 0, 0.1, -0.1))
        Assert.StartsWith("A imagem capturada não é de boa qualidade", scanner.CapturarDigital(Nothing).MensagemFalha)

        ' Without the variable, the scanner cannot start.
        Environment.SetEnvironmentVariable(ZKFPEngX.VARIAVEL_DEDO, Nothing)
        Assert.Equal("Não foi possível inicializar comunicação com o scanner", scanner.CapturarDigital(Nothing).MensagemFalha)
    End Sub

    <Fact>
    Public Sub CapturarDigital_SemImagemValidaEsgotaOTempo()
        ' The variable still names dedo.png, which now holds text. An unreadable image ends in a
        ' timeout, not in the start-up failure.
        File.WriteAllText(_ambiente.Arquivo("dedo.png"), "não é imagem")

        Assert.Equal("Tempo de captura excedido", New ScannerDigitais().CapturarDigital(Nothing).MensagemFalha)
    End Sub

End Class
