' ZKInbio's database: the class that BancoDeDados picks from ..\bc_config.ini, its configs, the
' fingerprints of PessoasDigitais, and the screens that show them.
Imports System.IO
Imports Secullum.DBA

''' <summary>
''' xUnit builds a new instance for every test, so each test starts from the rows, config and folder
''' that the constructor seeds. Dispose then hands the Ambiente back.
''' </summary>
Public Class BancoDeDadosTests
    Implements IDisposable

    Private ReadOnly _ambiente As New Ambiente("ZKInbio")
    ''' <summary>
    ''' CaminhoAplicacao of this session is set to the test folder as the constructor's first step.
    ''' That happens before any test reads configs or fingerprints through the session.
    ''' </summary>
    Private ReadOnly _banco As BancoDeDados = BancoDeDados.RetornarSessao()

    Public Sub New()
        _banco.CaminhoAplicacao = _ambiente.Pasta
        modPRINCIPAL.caminhoAplicacao = _ambiente.Pasta
        ' User 0 gets UsuarioNaoEncontrado from ExcluirDigital. Tests that delete therefore set
        ' usuarioId to 3, the user seeded below.
        modPRINCIPAL.usuarioId = 0
        modPRINCIPAL.tipoDeBanco = TipoBancoDeDados.Access
        _ambiente.Executar("insert into usuarios (id, nome) values (3, 'Supervisor')")
        ' Employee 3 has invisivel 1, and the grid test expects it to be left out.
        _ambiente.Executar("insert into funcionarios (id, n_identificador, nome, invisivel) values (1, '123', 'Ana Lima', 0), (2, '5', 'Bruno Reis', 0), (3, '8', 'Oculto', 1)")
        ' Three rows are type 9, one for each employee. Employee 1 also has a type-7 row on finger
        ' 3. All four rows share the bytes of "ABC" as their template. The alteration test counts
        ' on a row with id 2 existing.
        _ambiente.Executar("insert into funcionarios_digitais (funcionario_id, tipo_biometria, dedo, template, template_codigo) values (1, 9, 0, @p0, 'ZK-123-0'), (2, 9, 1, @p0, 'ZK-5-1'), (3, 9, 2, @p0, 'ZK-8-2'), (1, 7, 3, @p0, 'X-1')",
                           Text.Encoding.ASCII.GetBytes("ABC"))
        ' The folder value ends in a slash. The images of a fingerprint are later found there as
        ' <id>-<n>.png.
        _ambiente.Executar("insert into configs (nome, valor) values ('PastaDigitais', @p0)", _ambiente.Arquivo("imagens") & "/")
        Directory.CreateDirectory(_ambiente.Arquivo("imagens"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _ambiente.Dispose()
    End Sub

    ''' <summary>
    ''' TIPO_BANCO is matched whatever its case ("ORACLE", "Oracle", "access"). For Oracle, PROVEDOR
    ''' microsoft picks clsMS_ORACLE and adds Unicode=True, and without it clsORACLE is picked. For
    ''' SQL Server, CONEXAO follows a fixed Initial Catalog.
    ''' </summary>
    <Theory>
    <InlineData("TIPO_BANCO: SQL Server|SERVIDOR: srv|CONEXAO: User Id=sa", "clsSQLSERVER", "Data Source=srv;Initial Catalog=PontoSecullum4;User Id=sa")>
    <InlineData("# comentário||TIPO_BANCO: ORACLE|PROVEDOR: microsoft|SERVIDOR: orcl", "clsMS_ORACLE", "Data Source=orcl;Unicode=True;")>
    <InlineData("TIPO_BANCO: Oracle|SERVIDOR: orcl|NOME_BANCOS: X", "clsORACLE", "Data Source=orcl;")>
    <InlineData("TIPO_BANCO: access", "clsACCESS", "psec.dat;")>
    Public Sub BcConfig_EscolheClasseEConexao(linhas As String, classe As String, conexao As String)
        ' Splitting on the pipe gives the file's lines, so "||" becomes a blank line. In the
        ' second case a # line and a blank line come before TIPO_BANCO and do not stop it being
        ' read.
        File.WriteAllLines(_ambiente.Arquivo("bc_config.ini"), linhas.Split("|"c))

        Dim escolhida = CType(_banco.CriarConexaoBanco(), ConexaoBase)

        Assert.Equal(classe, escolhida.GetType().Name)
        ' EndsWith is used because only the end of each string is fixed. For Access, the text
        ' before psec.dat; is not checked.
        Assert.EndsWith(conexao, escolhida.StringConexao)
    End Sub

    <Fact>
    Public Sub Configs_SalvaInsereOuAtualizaELeVazioQuandoNaoHa()
        ' A name with no row reads as an empty string, not Nothing.
        Assert.Equal("", _banco.LerConfig("Inexistente"))

        _banco.SalvarConfig("Idioma", "1")
        ' Saving a name that already exists updates its row, so a single row holds the last value.
        _banco.SalvarConfig("Idioma", "2")

        Assert.Equal("2", _banco.LerConfig("Idioma"))
        Assert.Equal(1, _ambiente.Consultar("select nome from configs where nome = 'Idioma'").Rows.Count)
    End Sub

    ''' <summary>
    ''' The two 4x4 bitmaps make IncluirDigital write two image files, named from the id it assigns.
    ''' </summary>
    Private Shared Function Digital(pessoa As Integer, dedo As Integer, codigo As String) As PessoasDigitais.DadosDigital
        Return New PessoasDigitais.DadosDigital With {.pessoaId = pessoa, .Dedo = dedo, .TemplateCodigo = codigo, .Template = {1, 2}, .TemplateQualidade = 80,
                                                     .TipoBiometria = TiposBiometrias.ZK, .ImagensDigitais = {New Bitmap(4, 4), New Bitmap(4, 4)}}
    End Function

    <Fact>
    Public Sub PessoasDigitais_IncluiAlteraEExcluiComImagens()
        Dim digitais As New PessoasDigitais
        modPRINCIPAL.usuarioId = 3

        Dim nova = Digital(2, 4, "ZK-5-4")
        ' IncluirDigital fills nova.Id, which the rest of the test uses to find the row and its
        ' image files.
        Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.OK, digitais.IncluirDigital(nova))
        Assert.Equal({nova.Id & "-0.png", nova.Id & "-1.png"}, Directory.GetFiles(_ambiente.Arquivo("imagens")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))

        ' After altering with one image only <id>-0.png is left, so the file of the dropped second
        ' image is removed.
        nova.ImagensDigitais = {New Bitmap(4, 4)}
        nova.TemplateQualidade = 95
        Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.OK, digitais.AlterarDigital(nova.Id, nova))
        Assert.Equal("95", CStr(_ambiente.Consultar("select template_qualidade from funcionarios_digitais where id = " & nova.Id).Rows(0)(0)))
        Assert.Equal({nova.Id & "-0.png"}, Directory.GetFiles(_ambiente.Arquivo("imagens")).Select(AddressOf Path.GetFileName))

        ' Deleting by Id removes the row and the image file that was still in the folder.
        Assert.Equal(PessoasDigitais.ResultadoExclusaoDigital.OK, digitais.ExcluirDigital(nova.Id))
        Assert.Empty(Directory.GetFiles(_ambiente.Arquivo("imagens")))
        Assert.Equal(0, _ambiente.Consultar("select id from funcionarios_digitais where id = " & nova.Id).Rows.Count)
    End Sub

    <Fact>
    Public Sub PessoasDigitais_RecusaRepetidaCodigoInvalidoRegistroInexistenteESemUsuario()
        Dim digitais As New PessoasDigitais

        ' The code differs from the seeded ZK-123-0, yet finger 0 of employee 1 is taken. The
        ' clash is therefore found by person and finger.
        Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.DigitalJaExiste, digitais.IncluirDigital(Digital(1, 0, "ZK-123-0b")))
        ' Finger 5 is free, so the refusal comes from the quote and double dash in the code.
        Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.TemplateCodigoCaracsInvalidos, digitais.IncluirDigital(Digital(1, 5, "ZK'--")))
        Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.RegistroNaoEncontrado, digitais.AlterarDigital(999, Digital(1, 5, "ZK-123-5")))
        ' Row 2 exists, but moving it to finger 0 of employee 1 clashes with the seeded row.
        Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.DigitalJaExiste, digitais.AlterarDigital(2, Digital(1, 0, "ZK-123-0")))
        ' With usuarioId still 0 the delete is refused, even though ZK-5-1 exists.
        Assert.Equal(PessoasDigitais.ResultadoExclusaoDigital.UsuarioNaoEncontrado, digitais.ExcluirDigital("ZK-5-1"))
        modPRINCIPAL.usuarioId = 3
        ' X-1 is in the table, but as type 7, and deleting it by code answers
        ' RegistroNaoEncontrado.
        Assert.Equal(PessoasDigitais.ResultadoExclusaoDigital.RegistroNaoEncontrado, digitais.ExcluirDigital("X-1"))
        Assert.Equal(PessoasDigitais.ResultadoExclusaoDigital.OK, digitais.ExcluirDigital("ZK-5-1"))
        ' Four seeded rows minus ZK-5-1 leaves three, so none of the refused calls added or
        ' removed a row.
        Assert.Equal(3, _ambiente.Consultar("select id from funcionarios_digitais").Rows.Count)
    End Sub

    <Fact>
    Public Sub PessoasDigitais_ContaOsDedosZkELeAQualidadeNula()
        Dim digitais As New PessoasDigitais
        ' Employee 1 has finger 0 of type 9 and finger 3 of type 7, and the answer is 1.
        Assert.Equal(1, digitais.ProximoDedoDisponivel(1))

        ' Integer.MinValue, "no quality", is stored as NULL and read back as it was.
        Dim semQualidade = Digital(2, 4, "ZK-5-4")
        semQualidade.TemplateQualidade = Integer.MinValue
        digitais.IncluirDigital(semQualidade)
        Dim lida As New PessoasDigitais.DadosDigital
        ' LocalizarDigital fills the DadosDigital it is handed and answers whether the id was
        ' found.
        Assert.True(digitais.LocalizarDigital(semQualidade.Id, lida))
        Assert.Equal(Integer.MinValue, lida.TemplateQualidade)
    End Sub

    <Fact>
    Public Sub TelaDeDigitais_ListaAsZkDosVisiveisEApagaAsSelecionadas()
        modPRINCIPAL.usuarioId = 3
        Using tela As New frmMANUTENCAO_BIOMETRIA
            tela.Show()
            ' DoEvents lets the form's load and show handlers fill the grid before the test reads
            ' it.
            Application.DoEvents()
            ' Only type-9 fingers of visible employees are listed, so employee 3 and the type-7
            ' X-1 are missing. Fingers 0 and 1 show as the letters A and B.
            Assert.Equal({"123 Ana Lima A", "5 Bruno Reis B"}, tela.dgvDIGITAIS_SISTEMA.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) $"{r.Cells("n_identificador").Value} {r.Cells("nome").Value} {r.Cells("dedoLetra").Value}"))

            tela.dgvDIGITAIS_SISTEMA.ClearSelection()
            ' The second listed row carries ZK-5-1, and the loop deletes it by that code through
            ' PessoasDigitais.
            tela.dgvDIGITAIS_SISTEMA.Rows(1).Selected = True
            Dim digitais As New PessoasDigitais
            For Each linha As DataGridViewRow In tela.dgvDIGITAIS_SISTEMA.SelectedRows
                digitais.ExcluirDigital(CStr(linha.Cells("template_codigo").Value))
            Next
            tela.Close()
        End Using
        Assert.Equal({"ZK-123-0", "ZK-8-2", "X-1"}, _ambiente.Consultar("select template_codigo from funcionarios_digitais").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub CadastroDeDigitais_AbreComONomeEAsDigitaisDoFuncionario()
        modPRINCIPAL.usuarioId = 3
        ' funcionarioId picks the employee that the form opens with.
        modPRINCIPAL.funcionarioId = 1
        Using tela As New frmPESSOA_DIGITAIS
            tela.Show()
            Application.DoEvents()
            ' The name is searched for in the top-level controls and their direct children only,
            ' so a control nested deeper would not be found.
            Assert.Contains("Ana Lima", tela.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Concat({c})).Select(Function(c) c.Text))
            ' The type-7 row X-1 of employee 1 is not listed.
            Assert.Equal({"ZK-123-0"}, tela.dgvLISTA_DIGITAIS.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("template_codigo").Value)))
            tela.Close()
        End Using
    End Sub

End Class
