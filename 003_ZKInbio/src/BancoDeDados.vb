' Wraps a Secullum.DBA database connection behind one shared session object and adds configuration
' helpers on top of it. The connection type and connection string come from bc_config.ini in the
' parent of CaminhoAplicacao; without that file, an Access psec.dat in the same folder is used.
' Query helpers open a fresh connection on every call. Insert, update and delete instead keep one
' connection in m_conexao, from an Inicia_* call through Insere_Campo/Insere_Where to Atualiza.
' The three automatic flags decide whether messages are shown in a dialog or written to the log.
Imports Secullum.DBA
Imports System.IO

Public Class BancoDeDados

    Public Property CodigoEquipamento As Integer
    Public Property CaminhoAplicacao As String
    Public Property DataHoraAutomatico As Boolean
    Public Property FuncionariosAutomatico As Boolean
    Public Property BatidasAutomatico As Boolean

    ''' <summary>
    ''' Single shared instance handed out by RetornarSessao; the private constructor means it is the
    ''' only way to get one.
    ''' </summary>
    Private Shared _singleton As BancoDeDados
    ''' <summary>
    ''' Connection kept between an Inicia_* call and Atualiza, so the field and where calls land on
    ''' the same pending statement.
    ''' </summary>
    Private m_conexao As IDBConnection

    ''' <summary>
    ''' Lazily creates the instance on first call; later calls return the same object and its
    ''' property values.
    ''' </summary>
    Public Shared Function RetornarSessao() As BancoDeDados
        If _singleton Is Nothing Then
            _singleton = New BancoDeDados()
        End If
        Return _singleton
    End Function

    ''' <summary>
    ''' Each of these pass-through helpers builds a new connection, which rereads bc_config.ini
    ''' every time, and forwards the call to it.
    ''' </summary>
    Public Function RetornaTabela(ByVal ComandoSQL As String) As DataTable
        Dim conexao As IDBConnection = Me.CriarConexaoBanco()
        Return conexao.RetornaTabela(ComandoSQL, 0)
    End Function

    Public Function DataSQL(ByVal Data As DateTime) As String
        Dim conexao As IDBConnection = Me.CriarConexaoBanco()
        Return conexao.DataSQL(Data)
    End Function

    Public Function BooleanSQL(ByVal Valor As Boolean) As String
        Dim conexao As IDBConnection = Me.CriarConexaoBanco()
        Return conexao.BooleanSQL(Valor)
    End Function

    Public Function ValorSQL(ByVal Valor As String) As String
        Dim conexao As IDBConnection = Me.CriarConexaoBanco()
        Return conexao.ValorSQL(Valor)
    End Function

    Public Function AntiSQLIn(ByVal Texto As String) As Boolean
        Dim conexao As IDBConnection = Me.CriarConexaoBanco()
        Return conexao.AntiSQLIn(Texto)
    End Function

    Public Function TemRegistros(ByVal texto As String) As Boolean
        Dim conexao As IDBConnection = Me.CriarConexaoBanco()
        Return conexao.TemRegistros(texto, 0)
    End Function

    ''' <summary>
    ''' The Inicia_* methods must run before Insere_Campo, Insere_Where or Atualiza; otherwise
    ''' m_conexao is Nothing and those calls throw. Each one replaces any statement already pending.
    ''' </summary>
    Public Sub Inicia_Insert(ByVal tabela As String)
        m_conexao = Me.CriarConexaoBanco()
        m_conexao.Inicia_Insert(tabela)
    End Sub

    Public Sub Inicia_Delete(ByVal tabela As String)
        m_conexao = Me.CriarConexaoBanco()
        m_conexao.Inicia_Delete(tabela)
    End Sub

    Public Sub Inicia_Update(ByVal tabela As String)
        m_conexao = Me.CriarConexaoBanco()
        m_conexao.Inicia_Update(tabela)
    End Sub

    Public Sub Insere_Campo(ByVal nomeCampo As String, _
                            ByVal valor As Object, _
                            ByVal tipoCampo As TiposCampos)

        m_conexao.Insere_Campo(nomeCampo, valor, tipoCampo)

    End Sub

    ''' <summary>
    ''' Only equality conditions can be added through this wrapper.
    ''' </summary>
    Public Sub Insere_Where(ByVal nomeCampo As String, _
                            ByVal valor As Object, _
                            ByVal tipoCampo As TiposCampos)

        m_conexao.Insere_Where(nomeCampo, valor, tipoCampo, "=")

    End Sub

    Public Function Atualiza() As Integer
        Return m_conexao.Atualiza()
    End Function

    Public Function LerConfig(ByVal Config As String) As String
        ' Single quotes in the name are doubled before being placed in the literal. A missing row,
        ' or a NULL or empty value, all return "".
        Using DT As DataTable = Me.RetornaTabela("select valor from configs where nome = '" & Replace(Config, "'", "''") & "'")
            If DT.Rows.Count > 0 Then
                If Not String.IsNullOrEmpty(DT.Rows(0).Item(0).ToString) Then
                    Return DT.Rows(0).Item(0).ToString
                End If
            End If
        End Using
        Return ""
    End Function

    Public Sub SalvarConfig(ByVal Config As String, ByVal Valor As String)
        Using DT As DataTable = Me.RetornaTabela("select valor from configs where nome = '" & Replace(Config, "'", "''") & "'")
            ' Acts as an upsert: an existing name gets an update filtered on nome, otherwise a new
            ' row is inserted with nome. Both paths then set valor and run the statement.
            Dim Registro As Boolean = (DT.Rows.Count > 0)
            If Registro Then
                Me.Inicia_Update("configs")
                Me.Insere_Where("nome", Config, TiposCampos.Caracter)
            Else
                Me.Inicia_Insert("configs")
                Me.Insere_Campo("nome", Config, TiposCampos.Caracter)
            End If
            Me.Insere_Campo("valor", Valor, TiposCampos.Caracter)

            Me.Atualiza()
        End Using
    End Sub

    Public Function CriarConexaoBanco() As IDBConnection
        'bc_config.ini

        Dim caminho As String = Me.CaminhoAplicacao & "..\"
        Dim ServidorX As String = String.Empty
        Dim ConexaoX As String = String.Empty
        Dim nomeBase As String = "PontoSecullum4"
        Dim strLine As String
        Dim sr As StreamReader
        Dim dbc As IDBConnection = Nothing
        Dim MicrosoftOracle As Boolean


        If Not System.IO.File.Exists(caminho & "bc_config.ini") Then
            Return New clsACCESS("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & caminho & "psec.dat;")
        End If

        sr = File.OpenText(caminho & "bc_config.ini")

        Try
            While Not sr.EndOfStream
                strLine = sr.ReadLine()
                ' Lines are skipped when blank or when their first character is "#"; a "#" after
                ' leading spaces is not treated as a comment.
                If Not (strLine.Trim() = String.Empty OrElse strLine.Substring(0, 1) = "#") Then
                    'Sim não é comentário.
                    If strLine.ToUpper.StartsWith("TIPO_BANCO") Then
                        ' Keys match by case-insensitive prefix, and the value is everything after
                        ' the first ":". With no colon, IndexOf gives -1, so the whole line
                        ' becomes the value. A later line with the same key overrides an earlier
                        ' one.
                        If strLine.Substring(strLine.IndexOf(":"c) + 1).ToUpper.Trim = "ACCESS" Then
                            tipoDeBanco = TipoBancoDeDados.Access
                        ElseIf strLine.Substring(strLine.IndexOf(":"c) + 1).ToUpper.Trim = "SQL SERVER" Then
                            tipoDeBanco = TipoBancoDeDados.SqlServer
                        ElseIf strLine.Substring(strLine.IndexOf(":"c) + 1).ToUpper.Trim = "ORACLE" Then
                            tipoDeBanco = TipoBancoDeDados.Oracle
                        End If
                    ElseIf strLine.ToUpper.StartsWith("SERVIDOR-X") Then
                        ServidorX = DecodificarLinhaArquivoBanco(strLine.Substring(strLine.IndexOf(":"c) + 1).Trim)
                    ElseIf strLine.ToUpper.StartsWith("SERVIDOR") Then
                        ServidorX = strLine.Substring(strLine.IndexOf(":"c) + 1).Trim
                    ElseIf strLine.ToUpper.StartsWith("CONEXAO-X") Then
                        ConexaoX = DecodificarLinhaArquivoBanco(strLine.Substring(strLine.IndexOf(":"c) + 1).Trim)
                    ElseIf strLine.ToUpper.StartsWith("CONEXAO") Then
                        ConexaoX = strLine.Substring(strLine.IndexOf(":"c) + 1).Trim
                    ElseIf strLine.ToUpper.StartsWith("NOME_BANCOS") Then
                        nomeBase = strLine.Substring(strLine.IndexOf(":"c) + 1).Trim
                    ElseIf strLine.ToUpper.StartsWith("PROVEDOR") Then
                        If strLine.Substring(strLine.IndexOf(":"c) + 1).ToUpper.Trim = "MICROSOFT" Then
                            MicrosoftOracle = True
                        End If
                    End If
                End If
            End While
            ' ConexaoX is appended as-is, so it must carry the remaining key=value pairs. For
            ' example, SERVIDOR: srv with no NOME_BANCOS gives "Data Source=srv;Initial
            ' Catalog=PontoSecullum4;" & ConexaoX. If no case matches, Nothing is returned.
            Select Case tipoDeBanco
                Case TipoBancoDeDados.Access
                    dbc = New clsACCESS("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & caminho & "psec.dat;")
                Case TipoBancoDeDados.SqlServer
                    dbc = New clsSQLSERVER("Data Source=" & ServidorX & ";Initial Catalog=" & nomeBase & ";" & ConexaoX)
                Case TipoBancoDeDados.Oracle
                    ' The Microsoft Oracle provider is used only when PROVEDOR is MICROSOFT, and
                    ' it also adds Unicode=True.
                    If MicrosoftOracle Then
                        dbc = New clsMS_ORACLE("Data Source=" & ServidorX & ";Unicode=True;" & ConexaoX)
                    Else
                        dbc = New clsORACLE("Data Source=" & ServidorX & ";" & ConexaoX)
                    End If
            End Select
        Finally
            If Not sr Is Nothing Then
                sr.Dispose()
            End If
        End Try

        Return dbc

    End Function

    Public Sub ExibirMensagem(ByVal mensagem As String, ByVal estilo As MsgBoxStyle)
        ' When any automatic task flag is set, nobody may be present to close a dialog, so the
        ' message goes to the log instead.
        If ExecutandoViaGerenciadorDeTarefas() Then
            GravarLog(mensagem)
        Else
            MsgBox(mensagem, estilo)
        End If
    End Sub

    Public Function ExecutandoViaGerenciadorDeTarefas() As Boolean
        Return Me.DataHoraAutomatico OrElse Me.FuncionariosAutomatico OrElse Me.BatidasAutomatico
    End Function

    Public Function SalvarDados(ByVal dadosEquipamento As Comunicacao.DadosEquipamento) As Boolean
        Try
            ' The file is overwritten, not appended, using the system default encoding. Any
            ' failure reports through the shared session and returns False.
            Using sw As New StreamWriter(RetornaCaminhoArquivoConfigs(), False, System.Text.Encoding.Default)
                sw.WriteLine(dadosEquipamento.Config)
            End Using
        Catch ex As Exception
            RetornarSessao().ExibirMensagem("Falha ao salvar dados de configuração", MsgBoxStyle.Critical)
            Return False
        End Try

        Return True

    End Function

#Region " Metodos Privados "

    Private Sub New()
        ' não é possível criar novas instâncias.
    End Sub

    Private Function DecodificarLinhaArquivoBanco(ByVal linha As String) As String
        Dim Retorno As String = String.Empty
        Dim TmpLinha As String = linha
        Dim Codigo As String

        ' Consumes the text three characters at a time. Each group is read as a number, 43 is
        ' subtracted, and the result becomes a character code. One or two trailing characters are
        ' ignored, and a non-numeric group makes CInt throw.
        While Len(TmpLinha) >= 3
            Codigo = (CInt(Mid(TmpLinha, 1, 3)) - 43).ToString()
            Retorno &= Chr(CInt(Codigo))
            TmpLinha = Mid(TmpLinha, 4)
        End While

        Return Retorno


    End Function

#End Region

End Class
