' Holds fingerprint entries, one row per identifier and finger, with the employee's id, name and
' state alongside the template in string and byte form. IncluirLinha strips leading zeros from the
' identifier and looks up the employee in the funcionarios table by that identifier. It then fills
' the row and appends it. The default view keeps rows ordered by identifier, then finger.
Imports Secullum.DBA

Public Class DataTableListaDigitais
    Inherits DataTable

#Region "Constructor"
    Public Sub New()
        Columns.Add("funcionario_id", GetType(Integer))
        Columns.Add("n_identificador", GetType(String))
        Columns.Add("nome", GetType(String))
        Columns.Add("template_codigo", GetType(String))
        Columns.Add("template", GetType(Byte()))
        Columns.Add("dedo", GetType(String))
        Columns.Add("master", GetType(Boolean))
        Columns.Add("estado", GetType(Byte))

        ' Both sort keys are string columns, so ordering is textual: after zero stripping,
        ' identifier "10" sorts before "9".
        Me.DefaultView.Sort = "n_identificador, dedo"
    End Sub
#End Region

#Region "Métodos"

    ''' <summary>
    ''' Incluir uma nova linha.
    ''' </summary>
    ''' <param name="numeroIdentificador">Número de identificação (string)</param>
    ''' <param name="templateCodigo">Template convertido no formato String</param>
    ''' <param name="template">Template convertido no formato Bytes</param>
    Public Sub IncluirLinha(ByVal numeroIdentificador As String, _
                            ByVal dedo As String, _
                            ByVal templateCodigo As String, _
                            ByVal template As Byte())
        Dim classOperacao As IDBConnection = Aplicacao.RetornarSessao.CriarConexaoBanco()

        Dim linha As DataRow
        Dim tabFunc As DataTable

        ' Tira os zeros do número de identificação
        numeroIdentificador = FuncoesString.TirarZerosEsquerda(numeroIdentificador)

        ' The identifier is embedded in the SQL with single quotes doubled, so a quote inside it
        ' stays part of the literal.
        linha = Me.NewRow()
        ' Coloca as informações do funcionário
        tabFunc = classOperacao.RetornaTabela("select id, nome, estado from funcionarios where n_identificador = '" & _
                                    Replace(numeroIdentificador, "'", "''") & "'", 0)
        ' With no matching employee, the row is still added, but funcionario_id, nome and estado
        ' stay DBNull.
        If tabFunc.Rows.Count > 0 Then
            linha("funcionario_id") = tabFunc.Rows(0)("id")
            linha("nome") = tabFunc.Rows(0)("nome")
            linha("estado") = tabFunc.Rows(0)("estado")
        End If
        tabFunc.Dispose()
        linha("n_identificador") = numeroIdentificador
        linha("template_codigo") = templateCodigo
        linha("template") = template
        linha("dedo") = dedo
        ' New rows always start as non-master.
        linha("master") = False

        Me.Rows.Add(linha)
    End Sub
#End Region

End Class
