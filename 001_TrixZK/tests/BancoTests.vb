' The database that Aplicacao.CriarConexaoBanco picks from ..\bc_config.ini.
Imports System.IO
Imports Secullum.DBA

Public Class BancoTests
    Implements IDisposable

    ''' <summary>
    ''' Each test builds its own Ambiente. The constructor points the session's CaminhoAplicacao at
    ''' that folder, so CriarConexaoBanco reads bc_config.ini and psec.dat there. Dispose releases
    ''' the folder after the test.
    ''' </summary>
    Private ReadOnly _ambiente As New Ambiente("TrixZK")

    Public Sub New()
        Aplicacao.RetornarSessao.CaminhoAplicacao = _ambiente.Pasta
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _ambiente.Dispose()
    End Sub

    <Fact>
    Public Sub SemBcConfig_UsaOPsecDatAoLado()
        ' No bc_config.ini is written here, so the connection falls back to Access. The row is
        ' inserted through Ambiente and read back through the returned connection, which shows
        ' that both reach the same psec.dat.
        Dim conexao = Aplicacao.RetornarSessao.CriarConexaoBanco()

        Assert.IsType(Of clsACCESS)(conexao)
        _ambiente.Executar("insert into funcionarios (id, n_identificador, nome) values (1, '7', 'Ana')")
        Assert.True(conexao.TemRegistros("select id from funcionarios where n_identificador = '7'", 0))
    End Sub

    <Theory>
    <InlineData("TIPO_BANCO: SQL Server|SERVIDOR: srv\sql|NOME_BANCOS: Ponto|CONEXAO: User Id=sa", "clsSQLSERVER", "Data Source=srv\sql;Initial Catalog=Ponto;User Id=sa")>
    <InlineData("TIPO_BANCO:sql server|#NOME_BANCOS: Outro|SERVIDOR:srv", "clsSQLSERVER", "Data Source=srv;Initial Catalog=PontoGalnelia4;")>
    <InlineData("TIPO_BANCO: Oracle|SERVIDOR: orcl|PROVEDOR: Microsoft|CONEXAO: User Id=ponto", "clsMS_ORACLE", "Data Source=orcl;Unicode=True;User Id=ponto")>
    <InlineData("TIPO_BANCO: Oracle|SERVIDOR: orcl||CONEXAO: User Id=ponto", "clsORACLE", "Data Source=orcl;User Id=ponto")>
    <InlineData("TIPO_BANCO: Access", "clsACCESS", "psec.dat;")>
    Public Sub BcConfig_EscolheClasseEConexao(linhas As String, classe As String, conexao As String)
        ' The pipe-separated case becomes one ini line per field. A line starting with # is
        ' skipped, and an absent field takes its default, as the second case shows with catalog
        ' PontoGalnelia4. With PROVEDOR: Microsoft, Oracle gets clsMS_ORACLE and Unicode=True;
        ' without it, Oracle gets clsORACLE.
        File.WriteAllLines(_ambiente.Arquivo("bc_config.ini"), linhas.Split("|"c))

        Dim escolhida = CType(Aplicacao.RetornarSessao.CriarConexaoBanco(), ConexaoBase)

        Assert.Equal(classe, escolhida.GetType().Name)
        ' Only the tail of StringConexao is compared, so any text the class puts before Data
        ' Source, or before psec.dat for Access, does not count.
        Assert.EndsWith(conexao, escolhida.StringConexao)
    End Sub

End Class
