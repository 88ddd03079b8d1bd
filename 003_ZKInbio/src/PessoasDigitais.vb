' Stores, updates, deletes and reads people's fingerprint records in the funcionarios_digitais
' table through the BancoDeDados session held in m_bancoDeDados. The captured images are kept
' outside the database, as PNG files in a folder. IncluirDigital and AlterarDigital validate
' through ConsistirDados, reject duplicates, write the row and then hand the images to
' SalvarImagem, which names the files after the record id. The delete methods remove those files
' first and then the row, and CarregarDados reads them back when a record is loaded. The folder
' comes from the PastaDigitais setting, or a "digitais" folder beside the application's startup
' folder when the setting is empty, and user ids come from modPRINCIPAL.usuarioId.
Imports System.Data
Imports Secullum.DBA

<Serializable()> Public Class PessoasDigitais

    ''' <summary>
    ''' A transfer object passed into the write methods and filled by CarregarDados; Id is set after
    ''' an insert or a load.
    ''' </summary>
    <Serializable()> Public Class DadosDigital
        Property Id As Integer
        Property pessoaId As Integer
        Property MatriculaDigital As String
        Property TemplateCodigo As String
        Property Template As Byte()
        ''' <summary>
        ''' Integer.MinValue marks "no quality" and is written to the database as NULL.
        ''' </summary>
        Property TemplateQualidade As Integer
        ''' <summary>
        ''' Stored as a Byte, so a value outside 0 to 255 makes the CType conversions in the write
        ''' methods throw an OverflowException.
        ''' </summary>
        Property Dedo As Integer
        ''' <summary>
        ''' Not a database column: these images are written to and read from PNG files named after
        ''' Id.
        ''' </summary>
        Property ImagensDigitais As Image()
        Property CriacaousuarioId As Integer
        Property CriacaoData As DateTime
        Property AlteracaousuarioId As Integer
        Property AlteracaoData As DateTime
        Property TipoBiometria As TiposBiometrias
    End Class

    ''' <summary>
    ''' The Byte values are the outcome codes of IncluirDigital and AlterarDigital; anything other
    ''' than OK means nothing was written.
    ''' </summary>
    Enum ResultadoGravacaoDigital As Byte
        OK = 0
        DigitalJaExiste = 1
        TemplateCodigoCaracsInvalidos = 2
        RegistroNaoEncontrado = 3
        UsuarioNaoEncontrado = 4
    End Enum

    ''' <summary>
    ''' Outcome codes of the delete methods; UsuarioNaoEncontrado is returned when
    ''' modPRINCIPAL.usuarioId is 0.
    ''' </summary>
    Enum ResultadoExclusaoDigital As Byte
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum
    ''' <summary>
    ''' Every query and write in the class goes through this session, which the constructor obtains.
    ''' </summary>
    Public m_bancoDeDados As BancoDeDados

    Sub New()
        'Abre a conexão com o banco de dados 
        m_bancoDeDados = BancoDeDados.RetornarSessao
    End Sub

    ''' <summary>
    ''' The row must be inserted before SalvarImagem runs, because the image file names need the new
    ''' record's id.
    ''' </summary>
    Public Function IncluirDigital(ByVal dadosDigital As DadosDigital) As ResultadoGravacaoDigital
        Dim resultado As ResultadoGravacaoDigital = ConsistirDados(dadosDigital)

        If resultado <> ResultadoGravacaoDigital.OK Then
            Return resultado
        End If

        ' A person may hold only one record per finger and biometry type; a second insert for the
        ' same trio returns DigitalJaExiste without touching the table.
        If m_bancoDeDados.TemRegistros("SELECT ID FROM funcionarios_digitais WHERE funcionario_id = " & dadosDigital.pessoaId & " AND dedo = " & CType(dadosDigital.Dedo, Byte) & " and tipo_biometria = " & CType(dadosDigital.TipoBiometria, Short)) Then
            Return ResultadoGravacaoDigital.DigitalJaExiste
        End If

        m_bancoDeDados.Inicia_Insert("funcionarios_digitais")
        ' A pessoaId of 0 means no person, so the column is left out of the insert;
        ' RetornarIdDigital matches such rows with "is null".
        If Not (dadosDigital.pessoaId = 0) Then
            m_bancoDeDados.Insere_Campo("funcionario_id", dadosDigital.pessoaId, TiposCampos.Numerico)
        End If
        m_bancoDeDados.Insere_Campo("template_codigo", dadosDigital.TemplateCodigo, TiposCampos.Texto)
        m_bancoDeDados.Insere_Campo("template", dadosDigital.Template, TiposCampos.Arquivo)
        ' Integer.MinValue is the no-quality value, so it becomes NULL rather than a huge negative
        ' number.
        If dadosDigital.TemplateQualidade = Integer.MinValue Then
            m_bancoDeDados.Insere_Campo("template_qualidade", System.DBNull.Value, TiposCampos.Numerico)
        Else
            m_bancoDeDados.Insere_Campo("template_qualidade", dadosDigital.TemplateQualidade, TiposCampos.Numerico)
        End If
        m_bancoDeDados.Insere_Campo("dedo", CType(dadosDigital.Dedo, Byte), TiposCampos.Numerico)
        m_bancoDeDados.Insere_Campo("tipo_biometria", CType(dadosDigital.TipoBiometria, Short), TiposCampos.Numerico)
        ' Only the inclusion stamps are set on insert; the alteracao columns are filled later by
        ' AlterarDigital.
        m_bancoDeDados.Insere_Campo("inclusao_data", Now, TiposCampos.Data)
        m_bancoDeDados.Insere_Campo("inclusao_usu_id", modPRINCIPAL.usuarioId, TiposCampos.Numerico)
        m_bancoDeDados.Atualiza()

        ' The new id is read back by template code, which assumes the code identifies the row just
        ' inserted; RetornaIdDigital returns the first match, or 0 when there is none.
        dadosDigital.Id = RetornaIdDigital(dadosDigital.TemplateCodigo)

        ' Nothing is written when ImagensDigitais is Nothing.
        SalvarImagem(dadosDigital.Id, dadosDigital.ImagensDigitais)

        Return ResultadoGravacaoDigital.OK
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: validation, existence check, duplicate check, update, images.
    ''' The first failure is kept in resultado and returned, and it skips all later steps.
    ''' </summary>
    Public Function AlterarDigital(ByVal digitalId As Integer, ByVal dadosDigital As DadosDigital) As ResultadoGravacaoDigital
        Dim resultado As ResultadoGravacaoDigital = ConsistirDados(dadosDigital)

        If resultado <> ResultadoGravacaoDigital.OK Then
            Return resultado
        End If

        ' verifica se o registro a ser alterado existe
        If Not m_bancoDeDados.TemRegistros("SELECT ID FROM funcionarios_digitais WHERE ID = " & digitalId) Then
            resultado = ResultadoGravacaoDigital.RegistroNaoEncontrado
        End If

        ' verifica se a digital informada ja existe para outra pessoa
        If resultado = ResultadoGravacaoDigital.OK Then
            ' The record being edited is excluded with ID <>, so saving a record with its own
            ' finger and type unchanged does not count as a duplicate.
            If m_bancoDeDados.TemRegistros("SELECT ID FROM funcionarios_digitais WHERE ID <> " & digitalId & " AND funcionario_Id = " & dadosDigital.pessoaId & " AND dedo = " & CType(dadosDigital.Dedo, Byte) & " and tipo_biometria = " & CType(dadosDigital.TipoBiometria, Short)) Then
                resultado = ResultadoGravacaoDigital.DigitalJaExiste
            End If
        End If

        If resultado = ResultadoGravacaoDigital.OK Then
            m_bancoDeDados.Inicia_Update("funcionarios_digitais")

            ' Unlike the insert, a pessoaId of 0 is written explicitly as NULL, so editing can
            ' detach a record from its person.
            If dadosDigital.pessoaId = 0 Then
                m_bancoDeDados.Insere_Campo("funcionario_id", System.DBNull.Value, TiposCampos.Numerico)
            Else
                m_bancoDeDados.Insere_Campo("funcionario_id", dadosDigital.pessoaId, TiposCampos.Numerico)
            End If

            m_bancoDeDados.Insere_Campo("template_codigo", dadosDigital.TemplateCodigo, TiposCampos.Texto)
            m_bancoDeDados.Insere_Campo("template", dadosDigital.Template, TiposCampos.Arquivo)

            If dadosDigital.TemplateQualidade = Integer.MinValue Then
                m_bancoDeDados.Insere_Campo("template_qualidade", System.DBNull.Value, TiposCampos.Numerico)
            Else
                m_bancoDeDados.Insere_Campo("template_qualidade", dadosDigital.TemplateQualidade, TiposCampos.Numerico)
            End If

            m_bancoDeDados.Insere_Campo("dedo", CType(dadosDigital.Dedo, Byte), TiposCampos.Numerico)
            m_bancoDeDados.Insere_Campo("alteracao_data", Now, TiposCampos.Data)
            m_bancoDeDados.Insere_Campo("alteracao_usu_id", modPRINCIPAL.usuarioId, TiposCampos.Numerico)
            m_bancoDeDados.Insere_Campo("tipo_biometria", CType(dadosDigital.TipoBiometria, Short), TiposCampos.Numerico)
            ' Only the row with this id is updated, whatever values dadosDigital.Id holds.
            m_bancoDeDados.Insere_Where("id", digitalId, TiposCampos.Numerico)

            m_bancoDeDados.Atualiza()

            ' The images are saved under digitalId, the parameter, not under dadosDigital.Id.
            ' SalvarImagem first deletes the files already stored for that id.
            SalvarImagem(digitalId, dadosDigital.ImagensDigitais)

            resultado = ResultadoGravacaoDigital.OK
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Files are deleted before the row. When the id does not exist, any matching files are still
    ''' removed and the method then returns RegistroNaoEncontrado.
    ''' </summary>
    Public Function ExcluirDigital(ByVal digitalID As Integer) As ResultadoExclusaoDigital
        ' verifica se o usuário existe
        If modPRINCIPAL.usuarioId = 0 Then
            Return ResultadoExclusaoDigital.UsuarioNaoEncontrado
        End If

        Dim pastaDigitais As String
        pastaDigitais = m_bancoDeDados.LerConfig("PastaDigitais")

        ' A configured folder is used as given; only the default folder is created on demand and
        ' given a trailing backslash.
        If (pastaDigitais = String.Empty) Then
            pastaDigitais = Application.StartupPath & "\..\digitais"
            If Not IO.Directory.Exists(pastaDigitais) Then
                IO.Directory.CreateDirectory(pastaDigitais)
            End If
            pastaDigitais = pastaDigitais & "\"
        End If

        For Each Arquivo As String In My.Computer.FileSystem.GetFiles(
                        pastaDigitais,
                        FileIO.SearchOption.SearchTopLevelOnly,
                        digitalID.ToString & "-*.png")

            My.Computer.FileSystem.DeleteFile(Arquivo)
        Next

        m_bancoDeDados.Inicia_Delete("funcionarios_digitais")
        m_bancoDeDados.Insere_Where("id", digitalID, TiposCampos.Numerico)

        ' The count returned by Atualiza decides the result, so zero deleted rows maps to
        ' RegistroNaoEncontrado.
        Dim retorno As Integer = m_bancoDeDados.Atualiza()

        ' se não deletou registros, significa que o registro não existía
        If retorno = 0 Then
            Return ResultadoExclusaoDigital.RegistroNaoEncontrado
        End If

        Return ResultadoExclusaoDigital.OK
    End Function

    ''' <summary>
    ''' Deletes each of the person's records one by one through ExcluirDigital, so their image files
    ''' go too. The per-record results are ignored, and OK is returned once the loop ends.
    ''' </summary>
    Public Function ExcluirDigitaisPessoa(ByVal pessoaId As Integer) As ResultadoExclusaoDigital
        ' verifica se o usuário existe
        If modPRINCIPAL.usuarioId = 0 Then
            Return ResultadoExclusaoDigital.UsuarioNaoEncontrado
        End If

        Using tabela As DataTable = m_bancoDeDados.RetornaTabela("select id from funcionarios_digitais where funcionario_id = " & pessoaId.ToString)
            ' A person with no records gets RegistroNaoEncontrado, and nothing is deleted.
            If tabela.Rows.Count = 0 Then
                Return ResultadoExclusaoDigital.RegistroNaoEncontrado
            End If

            For Each row As DataRow In tabela.Rows
                ExcluirDigital(CInt(row("id")))
            Next
        End Using

        Return ResultadoExclusaoDigital.OK
    End Function

    ''' <summary>
    ''' Images are looked up through the record id because the files are named by id, not by
    ''' template code.
    ''' </summary>
    Public Function ExcluirDigital(ByVal templateCodigo As String) As ResultadoExclusaoDigital
        ' verifica se o usuário existe
        If modPRINCIPAL.usuarioId = 0 Then
            Return ResultadoExclusaoDigital.UsuarioNaoEncontrado
        End If
        ' Only rows of type ZK are looked up here, and only the first id's images
        ' are removed. The delete below filters by template code alone, whatever the biometry
        ' type.
        Dim tabela As DataTable = m_bancoDeDados.RetornaTabela("select id from funcionarios_digitais where template_codigo = '" & templateCodigo.Replace("'", "''") & "' and tipo_biometria = " & TiposBiometrias.ZK)
        If tabela.Rows.Count = 0 Then
            Return ResultadoExclusaoDigital.RegistroNaoEncontrado
        End If
        ' With several matching rows, only this first id has its image files removed.
        Dim digitalId As Integer = CInt(tabela.Rows(0)("id"))

        Dim pastaDigitais As String
        pastaDigitais = m_bancoDeDados.LerConfig("PastaDigitais")

        If (pastaDigitais = String.Empty) Then
            pastaDigitais = Application.StartupPath & "\..\digitais"
            If Not IO.Directory.Exists(pastaDigitais) Then
                IO.Directory.CreateDirectory(pastaDigitais)
            End If
            pastaDigitais = pastaDigitais & "\"
        End If

        For Each Arquivo As String In My.Computer.FileSystem.GetFiles(
                        pastaDigitais,
                        FileIO.SearchOption.SearchTopLevelOnly,
                        digitalId.ToString & "-*.png")

            My.Computer.FileSystem.DeleteFile(Arquivo)
        Next

        m_bancoDeDados.Inicia_Delete("funcionarios_digitais")
        m_bancoDeDados.Insere_Where("template_codigo", templateCodigo, TiposCampos.Texto)

        ' All rows with this template code are deleted, so retorno can exceed 1.
        Dim retorno As Integer = m_bancoDeDados.Atualiza()

        ' se não deletou registros, significa que o registro não existía
        If retorno = 0 Then
            Return ResultadoExclusaoDigital.RegistroNaoEncontrado
        End If

        Return ResultadoExclusaoDigital.OK
    End Function

    ''' <summary>
    ''' The lookup is limited to ZK records. A pessoaId of 0 is turned into "is null", matching rows
    ''' that IncluirDigital and AlterarDigital store without a person.
    ''' </summary>
    Public Function RetornarIdDigital(ByVal pessoaId As Integer, ByVal Dedo As Byte) As Integer
        Dim ClausulaCmd As New System.Text.StringBuilder

        ClausulaCmd.Append("SELECT id FROM funcionarios_digitais WHERE funcionario_id ")
        If pessoaId = 0 Then
            ClausulaCmd.Append(" is null ")
        Else
            ClausulaCmd.Append(" = ")
            ClausulaCmd.Append(pessoaId)
        End If
        ClausulaCmd.Append(" AND dedo = ")
        ClausulaCmd.Append(Dedo)
        ClausulaCmd.Append(" AND tipo_biometria")
        ClausulaCmd.Append(" = ")
        ClausulaCmd.Append(CType(TiposBiometrias.ZK, Short))

        Using DataTable As DataTable = m_bancoDeDados.RetornaTabela(ClausulaCmd.ToString)

            If DataTable.Rows.Count <> 0 Then
                Return CType(DataTable.Rows(0).Item(0), Integer)
            Else
                ' Nenhum dado encontrado.
            End If

        End Using

        ' Nothing converts to 0 for Integer, so 0 means no record was found.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an empty string when no person has this id.
    ''' </summary>
    Public Function RetornarNomePessoa(ByVal pessoaId As Integer) As String
        Dim ClausulaCmd As New System.Text.StringBuilder
        Dim nome As String = String.Empty

        ClausulaCmd.Append("SELECT nome FROM funcionarios WHERE id ")
        ClausulaCmd.Append(" = ")
        ClausulaCmd.Append(pessoaId)

        Using DataTable As DataTable = m_bancoDeDados.RetornaTabela(ClausulaCmd.ToString)

            If DataTable.Rows.Count <> 0 Then
                nome = DataTable.Rows(0).Item(0).ToString()
            Else
                ' Nenhum dado encontrado.
            End If

        End Using

        Return nome
    End Function

    ''' <summary>
    ''' Reads from the usuarios table, not funcionarios, and returns an empty string when the id is
    ''' unknown.
    ''' </summary>
    Public Function RetornarNomeUsuario(ByVal usuarioId As Integer) As String
        Dim ClausulaCmd As New System.Text.StringBuilder
        Dim nome As String = String.Empty

        ClausulaCmd.Append("SELECT nome FROM usuarios WHERE id ")
        ClausulaCmd.Append(" = ")
        ClausulaCmd.Append(usuarioId)

        Using DataTable As DataTable = m_bancoDeDados.RetornaTabela(ClausulaCmd.ToString)

            If DataTable.Rows.Count <> 0 Then
                nome = DataTable.Rows(0).Item(0).ToString()
            Else
                ' Nenhum dado encontrado.
            End If

        End Using

        Return nome
    End Function

    ''' <summary>
    ''' The value is returned as text and comes back empty both when the person is missing and when
    ''' the column is empty.
    ''' </summary>
    Public Function RetornarIdentificador(ByVal pessoaId As Integer) As String
        Dim ClausulaCmd As New System.Text.StringBuilder

        ClausulaCmd.Append("SELECT n_identificador FROM funcionarios WHERE id ")
        ClausulaCmd.Append(" = ")
        ClausulaCmd.Append(pessoaId)

        Using dataTable As DataTable = m_bancoDeDados.RetornaTabela(ClausulaCmd.ToString)
            If dataTable.Rows.Count <> 0 Then
                Return dataTable.Rows(0).Item(0).ToString()
            Else
                ' Nenhum dado encontrado.
                Return String.Empty
            End If
        End Using
    End Function
    ''' <summary>
    ''' Single quotes are doubled so the identifier fits inside the quoted literal; for example
    ''' O'Neil becomes 'O''Neil'. Returns 0 when no match exists.
    ''' </summary>
    Public Function RetornarPessoaId(ByVal nIdentificador As String) As Integer
        Dim ClausulaCmd As New System.Text.StringBuilder

        ClausulaCmd.Append("SELECT id FROM funcionarios WHERE n_identificador ")
        ClausulaCmd.Append(" = '")
        ClausulaCmd.Append(nIdentificador.Replace("'", "''"))
        ClausulaCmd.Append("'")

        Using dataTable As DataTable = m_bancoDeDados.RetornaTabela(ClausulaCmd.ToString)
            If dataTable.Rows.Count <> 0 Then
                Return CType(dataTable.Rows(0).Item(0), Integer)
            Else
                ' Nenhum dado encontrado.
                Return Nothing
            End If
        End Using
    End Function
    ''' <summary>
    ''' Returns 0 when no record has this code, otherwise the id of the first row returned.
    ''' </summary>
    Public Function RetornaIdDigital(ByVal templateCodigo As String) As Integer
        Using tabela As DataTable = m_bancoDeDados.RetornaTabela("SELECT ID FROM funcionarios_digitais WHERE template_codigo = '" & templateCodigo.Replace("'", "''") & "'")
            If tabela.Rows.Count = 0 Then
                Return Nothing
            End If
            Return CInt(tabela.Rows(0).Item(0))
        End Using
    End Function
    ''' <summary>
    ''' Appends to the list the caller passes in without clearing it, ordered by finger, and returns
    ''' True when at least one record was found. The list must already exist, because Add is called
    ''' on it directly.
    ''' </summary>
    Public Function LocalizarDigital(ByVal pessoaId As Integer, ByRef DadosDigital As List(Of DadosDigital)) As Boolean
        Using tabela As DataTable = m_bancoDeDados.RetornaTabela("SELECT * FROM funcionarios_digitais WHERE funcionario_ID = " & pessoaId.ToString & " order by dedo")
            For i = 0 To tabela.Rows.Count - 1
                If tabela.Rows.Count <> 0 Then
                    DadosDigital.Add(New DadosDigital)
                    CarregarDados(tabela.Rows(i), DadosDigital.Item(DadosDigital.Count - 1))
                End If
            Next

            If tabela.Rows.Count <> 0 Then
                Return True
            End If
        End Using

        Return False
    End Function
    ''' <summary>
    ''' The caller's DadosDigital instance is filled in place and must not be Nothing; on False it
    ''' is left untouched.
    ''' </summary>
    Public Function LocalizarDigital(ByVal DigitalID As Integer, ByRef DadosDigital As DadosDigital) As Boolean
        Using tabela As DataTable = m_bancoDeDados.RetornaTabela("SELECT * FROM funcionarios_digitais WHERE ID = " & DigitalID)
            If tabela.Rows.Count <> 0 Then
                CarregarDados(tabela.Rows(0), DadosDigital)
                Return True
            End If
        End Using
        Return False
    End Function


    ''' <summary>
    ''' Returns how many ZK records the person has, counting NULL and -1 types as ZK too. COUNT
    ''' yields one row even when nothing matches, so a person without records gives 0.
    ''' </summary>
    Public Function ProximoDedoDisponivel(ByVal IDPessoa As Integer) As Integer
        Using ds As DataTable = m_bancoDeDados.RetornaTabela("SELECT count(id) FROM funcionarios_digitais WHERE (tipo_biometria is null or tipo_biometria = -1 or tipo_biometria = " & CType(TiposBiometrias.ZK, Short).ToString() & ") and funcionario_id = " & CType(IDPessoa, String))
            If ds.Rows.Count <> 0 Then
                Return CInt(ds.Rows(0).Item(0))
            Else
                Return Nothing
            End If
        End Using
    End Function

    ''' <summary>
    ''' template, dedo and tipo_biometria are read without a DBNull check, so those columns must
    ''' hold values or the casts throw. A NULL template_qualidade is read as Integer.MinValue, the
    ''' "no quality" value that IncluirDigital and AlterarDigital store as NULL.
    ''' </summary>
    Private Sub CarregarDados(ByRef registro As DataRow, ByRef dadosDigital As DadosDigital)
        ' Collected first and copied to the array only when at least one file was read, so
        ' ImagensDigitais keeps its previous value when there are no files.
        Dim imagensDigitais As New List(Of Bitmap)()

        With registro
            dadosDigital.Id = CInt(.Item("id"))

            ' NULL columns are skipped, so the matching properties keep whatever the instance
            ' already held rather than being reset.
            If Not IsDBNull(.Item("funcionario_id")) Then
                dadosDigital.pessoaId = CInt(.Item("funcionario_id"))
            End If

            If Not IsDBNull(.Item("template_codigo")) Then
                dadosDigital.TemplateCodigo = CStr(.Item("template_codigo"))
            End If

            dadosDigital.Template = CType(.Item("template"), Byte())
            dadosDigital.Dedo = CByte(.Item("dedo"))

            dadosDigital.TemplateQualidade = If(IsDBNull(.Item("template_qualidade")), Integer.MinValue, CInt(.Item("template_qualidade")))
            dadosDigital.TipoBiometria = CType(CShort(.Item("tipo_biometria")), TiposBiometrias)

            If (Not IsDBNull(.Item("inclusao_data"))) Then
                dadosDigital.CriacaoData = CDate(.Item("inclusao_data"))
            End If
            If (Not IsDBNull(.Item("inclusao_usu_id"))) Then
                dadosDigital.CriacaousuarioId = CInt(.Item("inclusao_usu_id"))
            End If
            If (Not IsDBNull(.Item("alteracao_data"))) Then
                dadosDigital.AlteracaoData = CDate(.Item("alteracao_data"))
            End If
            If (Not IsDBNull(.Item("alteracao_usu_id"))) Then
                dadosDigital.AlteracaousuarioId = CInt(.Item("alteracao_usu_id"))
            End If

            Dim arquivoImagem As String

            ' seta o local do arquivo
            arquivoImagem = m_bancoDeDados.LerConfig("PastaDigitais")

            If arquivoImagem = "" Then
                arquivoImagem = Application.StartupPath & "\..\digitais"
                If Not IO.Directory.Exists(arquivoImagem) Then
                    IO.Directory.CreateDirectory(arquivoImagem)
                End If

            End If

            ' Unlike the delete methods, a configured folder also gets a trailing backslash here.
            If Not arquivoImagem.EndsWith("\") Then
                arquivoImagem = arquivoImagem & "\"
            End If

            ' A failure while listing or opening a file is logged through GravarErro and not
            ' raised, so the record still loads without images.
            Try
                For Each Arquivo In My.Computer.FileSystem.GetFiles(
                                arquivoImagem,
                                FileIO.SearchOption.SearchTopLevelOnly,
                                dadosDigital.Id.ToString & "-*.png")

                    imagensDigitais.Add(AbrirImagem(Arquivo))
                Next

                If imagensDigitais.Count <> 0 Then
                    dadosDigital.ImagensDigitais = imagensDigitais.ToArray()
                End If
            Catch ex As Exception
                GravarErro(ex)
            End Try

        End With
    End Sub

    ''' <summary>
    ''' The only check is AntiSQLIn on TemplateCodigo; True from it means the code holds characters
    ''' that are not allowed.
    ''' </summary>
    Private Function ConsistirDados(ByVal DadosDigital As DadosDigital) As ResultadoGravacaoDigital
        If m_bancoDeDados.AntiSQLIn(DadosDigital.TemplateCodigo) Then
            Return ResultadoGravacaoDigital.TemplateCodigoCaracsInvalidos
        End If
        Return ResultadoGravacaoDigital.OK
    End Function

    ''' <summary>
    ''' Image files are keyed by fingerprint record: record 12 gives "12-0.png", "12-1.png" and so
    ''' on.
    ''' </summary>
    Private Sub SalvarImagem(digitalId As Integer, imagens() As Image)
        ' Nothing means "leave images alone": the existing files are kept. An empty array, by
        ' contrast, deletes them all and writes none.
        If IsNothing(imagens) Then
            Exit Sub
        End If

        Dim Caminho As String
        Caminho = m_bancoDeDados.LerConfig("PastaDigitais")

        If Caminho = "" Then
            Caminho = Application.StartupPath & "\..\digitais"

            If Not IO.Directory.Exists(Caminho) Then
                IO.Directory.CreateDirectory(Caminho)
            End If
        End If
        If Not Caminho.EndsWith("\") Then
            Caminho = Caminho & "\"
        End If

        ' Errors while clearing the old files are swallowed without logging, and writing goes
        ' ahead. A file that could not be deleted is overwritten if its index is reused.
        Try
            For Each Arquivo In My.Computer.FileSystem.GetFiles(
                            Caminho,
                            FileIO.SearchOption.SearchTopLevelOnly,
                            digitalId & "-*.png")

                System.IO.File.Delete(Arquivo)
            Next
        Catch ex As Exception

        End Try

        ' The file index is the array position, so a Nothing entry leaves a gap: images at
        ' positions 0 and 2 give "12-0.png" and "12-2.png".
        For i = 0 To imagens.Length - 1

            Dim ArquivoFinal As String = Caminho & digitalId & "-" & i & ".png"

            Try
                If Not IsNothing(imagens(i)) Then
                    Using memoryStream As New IO.MemoryStream()

                        ' FileMode.Create overwrites an existing file of the same name.
                        Using stream As New IO.FileStream(ArquivoFinal, IO.FileMode.Create, IO.FileAccess.ReadWrite)

                            Dim bpm As Bitmap

                            ' The image is copied into a new Bitmap and encoded to PNG in memory
                            ' before being written, so the file always holds PNG data whatever
                            ' format the source image had.
                            bpm = New Bitmap(imagens(i))

                            bpm.Save(memoryStream, System.Drawing.Imaging.ImageFormat.Png)
                            bpm.Dispose()

                            Dim arrImage As Byte() = memoryStream.ToArray()

                            stream.Write(arrImage, 0, arrImage.Length)

                        End Using
                    End Using
                End If
            Catch ex As Exception
                ' Each image has its own Try, so one failed file is logged and the remaining
                ' images are still written.
                GravarErro(ex)
            End Try
        Next

    End Sub

End Class
