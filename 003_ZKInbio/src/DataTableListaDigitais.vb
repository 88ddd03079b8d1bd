' Builds an in-memory table of fingerprint templates, one row per finger, and fills each row's
' employee columns by querying the funcionarios table with the row's identifier.
Imports Secullum.DBA

Public Class DataTableListaDigitais
    Inherits DataTable

    Public Sub New()

        With Me

            .Columns.Add("funcionario_id", GetType(Integer))
            .Columns.Add("n_identificador", GetType(String))
            .Columns.Add("nome", GetType(String))
            .Columns.Add("template_codigo", GetType(String))
            .Columns.Add("template", GetType(Byte()))
            .Columns.Add("dedo", GetType(String))
            .Columns.Add("master", GetType(Boolean))
            .Columns.Add("estado", GetType(Byte))
            .Columns.Add("tipo_biometria", GetType(Integer))

        End With

    End Sub

    Public Sub IncluirLinha(ByVal numeroIdentificador As String,
                            ByVal dedo As String,
                            ByVal templateCodigo As String,
                            ByVal template As Byte(),
                            ByVal tipoBiometria As Integer)

        Dim conexao As IDBConnection
        Dim conBanco As BancoDeDados
        Dim table As DataTable

        conBanco = BancoDeDados.RetornarSessao()
        conexao = conBanco.CriarConexaoBanco()
        ' The identifier is passed through TirarZerosEsquerda before both the query and the stored
        ' column, so the lookup and the row use the same value.
        numeroIdentificador = TirarZerosEsquerda(numeroIdentificador)

        Dim novaLinha As DataRow = NewRow()

        '// Obtém os dados do funcionário
        table = conexao.RetornaTabela("select id, nome, estado from funcionarios where n_identificador = '" & Replace(numeroIdentificador, "'", "''") & "'", 0)
        ' Only the first matching employee is used; with no match, funcionario_id, nome and estado
        ' stay DBNull, and the row is still added with its template.
        If table.Rows.Count > 0 Then
            novaLinha("funcionario_id") = table.Rows(0)("id")
            novaLinha("nome") = table.Rows(0)("nome")
            novaLinha("estado") = table.Rows(0)("estado")
        End If
        table.Dispose()

        novaLinha("n_identificador") = numeroIdentificador
        novaLinha("template_codigo") = templateCodigo
        novaLinha("template") = template
        novaLinha("dedo") = dedo
        ' Every row added by this method starts with master set to False.
        novaLinha("master") = False
        novaLinha("tipo_biometria") = tipoBiometria

        Rows.Add(novaLinha)

    End Sub

End Class
