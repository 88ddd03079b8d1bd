' Reads and writes the files a device keeps on a USB drive: tab-separated punch records in
' "<n>_attlog.dat", 72-byte user records in user.dat and length-prefixed fingerprint records in
' template.fp10.1. Serializacao turns its Pack=1 classes into raw bytes and back, so those classes
' fix the record layouts. TrixZKUsb links fingerprints to employees through device PINs.
' LerFuncionarios loads user.dat into m_funcionariosArquivoUsb before LerDigitais or
' GravarDigitais run, so user.dat must exist first; GravarFuncionarios is one way to write it.
' Each public operation clears the cancel flag at its start and reports missing or malformed files
' through RespostaOffline flags.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class Serializacao

    ''' <summary>
    ''' Copies a sequential-layout object into unmanaged memory and back out as bytes, so the byte
    ''' order is the Pack=1 field order of the class. The array is declared with upper bound size,
    ''' so it holds size+1 bytes and the last one stays zero; callers copy only the first 72 or 6
    ''' bytes.
    ''' </summary>
    Public Shared Function Serializar(ByVal objeto As Object) As Byte()
        Dim size As Integer = Marshal.SizeOf(objeto)
        Dim buffer As IntPtr = Marshal.AllocHGlobal(size)
        Dim dadosBytes(size) As Byte

        Marshal.StructureToPtr(objeto, buffer, False)
        Marshal.Copy(buffer, dadosBytes, 0, size)
        Marshal.FreeHGlobal(buffer)

        Return dadosBytes
    End Function

    ''' <summary>
    ''' Returns Nothing when the input is shorter than the unmanaged size of tipo. Otherwise only
    ''' the first Marshal.SizeOf(tipo) bytes are used and any extra bytes are ignored.
    ''' </summary>
    Public Shared Function Desserializar(ByVal objetoSerializado() As Byte, ByVal tipo As Type) As Object

        Dim objeto As Object
        Dim size As Integer = Marshal.SizeOf(tipo)

        If size > objetoSerializado.Length Then Return Nothing

        Dim buffer As IntPtr = Marshal.AllocHGlobal(size)
        Marshal.Copy(objetoSerializado, 0, buffer, size)
        objeto = Marshal.PtrToStructure(buffer, tipo)
        Marshal.FreeHGlobal(buffer)

        Return objeto
    End Function

    ''' <summary>
    ''' With Pack:=1 the fields add up to 72 bytes: Pin at 0–1, Privilegio at 2, Senha at 3–10, Nome
    ''' at 11–34, Cartao at 35–38, Grupo at 39, Horarios at 40–47 and NumeroIdentificador at 48–71.
    ''' LerFuncionarios reads several of these offsets by hand, so resizing or reordering a field
    ''' means changing those offsets and TAMANHO_BYTES_DADOS_USUARIO too.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Class UsuarioUsbSerializavel

        Public Pin As UShort
        Public Privilegio As Byte
        ''' <summary>
        ''' Each array is created at its SizeConst length, so a field that is never assigned
        ''' marshals as zero bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)>
        Public Senha() As Byte = New Byte(7) {}
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=24)>
        Public Nome() As Byte = New Byte(23) {}
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)>
        Public Cartao() As Byte = New Byte(3) {}
        Public Grupo As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)>
        Public Horarios() As UShort = New UShort(3) {}
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=24)>
        Public NumeroIdentificador() As Byte = New Byte(23) {}

    End Class

    ''' <summary>
    ''' Six-byte header placed before each fingerprint record: Tamanho at 0–1 (the whole record
    ''' length, header included), Pin at 2–3, Dedo at 4 and Flag at 5. LerDigitais reads the same
    ''' offsets by hand.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Class TemplateUsbSerializavel

        Public Tamanho As UShort
        Public Pin As UShort
        Public Dedo As Byte
        Public Flag As Byte

    End Class


    ''' <summary>
    ''' Pack:=1 gives a 16-byte header followed by a 2560-byte template, 2576 bytes in all.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Class FaceUsbSerializavel

        Public Tamanho As UShort
        Public NumeroIdentificador As UShort
        Public FaceId As Byte
        Public Valido As Byte
        Public Reserve As UShort
        Public ActiveTime As UInteger
        Public VfCount As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2560)>
        Public Template() As Byte = New Byte(2559) {}

    End Class

End Class

Public Class TrixZKUsb

    ''' <summary>
    ''' Size of one user.dat record, equal to the marshaled size of UsuarioUsbSerializavel.
    ''' </summary>
    Private Const TAMANHO_BYTES_DADOS_USUARIO = 72
    ''' <summary>
    ''' Size of the header at the start of each fingerprint record, equal to the marshaled size of
    ''' TemplateUsbSerializavel.
    ''' </summary>
    Private Const TAMANHO_BYTES_CABECALHO_TEMPLATE = 6

    Private Const NOME_ARQUIVO_USUARIOS As String = "user.dat"
    Private Const NOME_ARQUIVO_MARCACOES As String = "attlog.dat"
    Private Const NOME_ARQUIVO_DIGITAIS As String = "template.fp10.1"

    ''' <summary>
    ''' Users last read from user.dat. LerDigitais uses it to map a PIN to an employee, and
    ''' BuscarFuncionarioPin uses it to map an identifier to a PIN, adding any new employee. Only
    ''' LerFuncionarios reloads it.
    ''' </summary>
    Private m_funcionariosArquivoUsb As List(Of Funcionario)
    ''' <summary>
    ''' Checked once per record, employee or fingerprint by the running operation.
    ''' </summary>
    Private m_cancelar As Boolean

    Public Sub New()

        m_funcionariosArquivoUsb = New List(Of Funcionario)

    End Sub

    ''' <summary>
    ''' Método que realiza a leitura das marcações no arquivo USB.
    ''' </summary>
    ''' <param name="caminhoArquivo">Caminho do diretório onde estão os arquivos (attlog.dat é incluído automaticamente).</param>
    ''' <param name="numeroEquipamento">Número do equipamento utilizado no nome do arquivo.</param>
    ''' <param name="marcacoes">Lista que receberá as marcações.</param>
    ''' <returns></returns>
    Public Function LerMarcacoes(ByVal caminhoArquivo As String, ByVal numeroEquipamento As Integer, ByRef marcacoes As List(Of Marcacao)) As RespostaOffline

        ' The flag is cleared at the start of each operation, so a cancel request only has an
        ' effect while an operation is running.
        m_cancelar = False

        Dim resposta As New RespostaOffline
        ' The equipment number sits between the directory and the file name: caminhoArquivo "D:\"
        ' with equipment 3 gives "D:\3_attlog.dat".
        Dim arquivoMarcacoes As String = caminhoArquivo & numeroEquipamento & "_" & NOME_ARQUIVO_MARCACOES

        ' Verifica se o arquivo existe
        If Not System.IO.File.Exists(arquivoMarcacoes) Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Arquivo", False, False) & " " & numeroEquipamento & "_" & NOME_ARQUIVO_MARCACOES & " " & Traducao._traducao.TraduzPalavra("não encontrado", False, False)
            Return resposta
        End If

        Dim arquivoBytes() As Byte
        Dim tamanhoArquivoMarcacoes As Integer

        ' The stream is opened only to read the length; the bytes come from ReadAllBytes.
        Using stream = New FileStream(arquivoMarcacoes, FileMode.OpenOrCreate, FileAccess.Read)
            arquivoBytes = IO.File.ReadAllBytes(arquivoMarcacoes)
            tamanhoArquivoMarcacoes = Convert.ToInt32(stream.Length)
        End Using

        Dim posicaoBytes As Integer = 0

        ' The loop stops at length − 2 so index + 1 stays in range. Bytes after the last CR LF
        ' never form a record, and an empty file returns no records and no error.
        For index As Integer = 0 To tamanhoArquivoMarcacoes - 2

            ' Cancela a comunicação
            If m_cancelar Then
                resposta.ComunicacaoCancelada = True
                Return resposta
            End If

            ' A record runs from posicaoBytes through the LF, with the CR LF included. Example: if
            ' the previous record ended at byte 39 and a CR sits at byte 80, the record has 80 + 2
            ' − 40 = 42 bytes.
            If arquivoBytes(index) = 13 AndAlso arquivoBytes(index + 1) = 10 Then

                Dim tamanhoRegistroMarcacao As Integer = index + 2 - posicaoBytes
                Dim marcacaoBytes(tamanhoRegistroMarcacao - 1) As Byte
                Dim posicaoFim As Integer = 0
                Array.Copy(arquivoBytes, posicaoBytes, marcacaoBytes, 0, tamanhoRegistroMarcacao)

                Dim marcacao As New Marcacao

                ' Matrícula
                For indexMatricula As Integer = posicaoFim To tamanhoRegistroMarcacao - 1
                    ' The employee number is everything before the first tab, with surrounding
                    ' blanks trimmed. Each later field is found from posicaoFim, the position of
                    ' the tab that closed the previous field; a missing tab leaves that field at
                    ' its default.
                    If marcacaoBytes(indexMatricula) = 9 Then
                        Dim bytesMatricula(indexMatricula - 1) As Byte
                        Array.Copy(marcacaoBytes, 0, bytesMatricula, 0, indexMatricula)
                        marcacao.Matricula = System.Text.Encoding.Default.GetString(bytesMatricula).Trim
                        posicaoFim = indexMatricula
                        Exit For
                    End If
                Next

                ' Data e hora
                For indexDataHora As Integer = posicaoFim + 1 To tamanhoRegistroMarcacao - 1
                    If marcacaoBytes(indexDataHora) = 9 Then
                        ' Holds the bytes strictly between the two tabs: with tabs at 5 and 25,
                        ' the array has 25 − 5 − 1 = 19 elements copied from position 6.
                        ' Convert.ToDateTime uses the current culture, and text it can't parse
                        ' throws out of this method.
                        Dim bytesDataHora(indexDataHora - posicaoFim - 2) As Byte
                        Array.Copy(marcacaoBytes, posicaoFim + 1, bytesDataHora, 0, indexDataHora - posicaoFim - 1)
                        Dim dataHora As DateTime = Convert.ToDateTime(System.Text.Encoding.Default.GetString(bytesDataHora))
                        marcacao.Data = dataHora.Date
                        marcacao.Hora = dataHora.ToString("HH:mm:ss")
                        posicaoFim = indexDataHora
                        Exit For
                    End If
                Next

                ' Status de verificação
                For indexStatusVerificacao As Integer = posicaoFim + 1 To tamanhoRegistroMarcacao - 1
                    ' The status field is skipped; only posicaoFim moves forward.
                    If marcacaoBytes(indexStatusVerificacao) = 9 Then
                        posicaoFim = indexStatusVerificacao
                        Exit For
                    End If
                Next

                ' Entrada/Saída
                For indexEntradaSaida As Integer = posicaoFim + 1 To tamanhoRegistroMarcacao - 1
                    If marcacaoBytes(indexEntradaSaida) = 9 Then
                        Dim bytesESaida(indexEntradaSaida - posicaoFim - 2) As Byte
                        Array.Copy(marcacaoBytes, posicaoFim + 1, bytesESaida, 0, indexEntradaSaida - posicaoFim - 1)
                        ' Any nonzero number in the fourth field marks an exit and zero marks an
                        ' entry. Non-numeric text makes CInt throw.
                        marcacao.Saida = CInt(System.Text.Encoding.Default.GetString(bytesESaida)) <> 0
                        posicaoFim = indexEntradaSaida
                        Exit For
                    End If
                Next

                ' Verify Type
                For indexVerifyType As Integer = posicaoFim + 1 To tamanhoRegistroMarcacao - 1
                    ' The verify type is skipped as well.
                    If marcacaoBytes(indexVerifyType) = 9 Then
                        posicaoFim = indexVerifyType
                        Exit For
                    End If
                Next

                ' WorkCode
                For indexWorkCode As Integer = posicaoFim + 1 To tamanhoRegistroMarcacao
                    ' The work code is not stored. The loop ends at the record's CR, which comes
                    ' before the upper bound because every record ends in CR LF.
                    If marcacaoBytes(indexWorkCode) = 13 Then
                        Exit For
                    End If
                Next

                marcacao.Negado = False
                ' marcacoes is added to, not cleared, and must already exist. A cancel returns
                ' with the records added so far still in the list.
                marcacoes.Add(marcacao)

                ' The next record starts right after this record's LF.
                posicaoBytes += tamanhoRegistroMarcacao

            End If

        Next

        Return resposta

    End Function

    ''' <summary>
    ''' Método que grava os objetos <see cref="Funcionario">Funcionário</see> no arquivo USB.
    ''' </summary>
    ''' <param name="funcionarios">Funcionários a ser gravados.</param>
    ''' <param name="caminhoArquivo">Caminho onde o arquivo será gravado (user.dat é incluído automaticamente).</param>
    ''' <returns></returns>
    Public Function GravarFuncionarios(ByVal funcionarios As List(Of Funcionario), ByVal caminhoArquivo As String, ByVal tipoNumero As TiposNumero) As RespostaOffline

        m_cancelar = False

        Dim resposta As New RespostaOffline
        ' One 72-byte slot per employee; an empty list writes an empty user.dat.
        Dim arquivoBytes(funcionarios.Count * TAMANHO_BYTES_DADOS_USUARIO - 1) As Byte
        Dim index As Integer = 0

        For Each funcionario As Funcionario In funcionarios

            ' Cancela a comunicação
            If m_cancelar Then
                resposta.ComunicacaoCancelada = True
                Return resposta
            End If

            Dim usuario As New Serializacao.UsuarioUsbSerializavel

            ' The device PIN is Pin when it is given, otherwise NumeroIdentificador.
            ' Convert.ToUInt16 throws for text outside 0–65535, and nothing here catches it.
            If String.IsNullOrEmpty(funcionario.Pin) Then
                usuario.Pin = Convert.ToUInt16(funcionario.NumeroIdentificador)
            Else
                usuario.Pin = Convert.ToUInt16(funcionario.Pin)
            End If

            usuario.Privilegio = Convert.ToByte(funcionario.Privilegio)
            usuario.Grupo = 1
            ' All four schedule values are written as zero.
            usuario.Horarios = New UShort(3) {}

            ' This overwrites Cartao on the caller's Funcionario object, so the card number stays
            ' set after the call.
            funcionario.Cartao = BuscarNumeroCartao(funcionario.NumeroIdentificador, funcionario.NumeroProvisorio, tipoNumero)

            Dim dadosArray() As Byte
            dadosArray = System.Text.Encoding.Default.GetBytes(funcionario.Senha)
            ' The password bytes go into the 8-byte Senha array without padding, so the password
            ' must encode to at most 8 bytes for Array.Copy to succeed.
            System.Array.Copy(dadosArray, usuario.Senha, dadosArray.Length)

            dadosArray = System.Text.Encoding.Default.GetBytes(funcionario.Nome)
            ' ReDim to upper bound 23 pads a short name with zero bytes or cuts a long one to 24
            ' bytes, so the copy fits Nome. Example: "Ana" becomes 3 bytes plus 21 zeros.
            ReDim Preserve dadosArray(23)
            System.Array.Copy(dadosArray, usuario.Nome, dadosArray.Length)

            ' The card number is stored as four bytes in machine byte order, which is
            ' little-endian on x86/x64: 1000 becomes E8 03 00 00. LerFuncionarios rebuilds the
            ' number from these bytes.
            dadosArray = BitConverter.GetBytes(funcionario.Cartao)
            System.Array.Copy(dadosArray, usuario.Cartao, dadosArray.Length)

            dadosArray = System.Text.Encoding.Default.GetBytes(funcionario.NumeroIdentificador)
            ReDim Preserve dadosArray(23)
            System.Array.Copy(dadosArray, usuario.NumeroIdentificador, dadosArray.Length)

            Dim arquivoDadosUsuario As Byte() = New Byte(TAMANHO_BYTES_DADOS_USUARIO - 1) {}
            ' Serializar returns 73 bytes, so only the first 72 are kept.
            Array.Copy(Serializacao.Serializar(usuario), arquivoDadosUsuario, TAMANHO_BYTES_DADOS_USUARIO)
            Array.Copy(arquivoDadosUsuario, 0, arquivoBytes, index, TAMANHO_BYTES_DADOS_USUARIO)
            index += TAMANHO_BYTES_DADOS_USUARIO

        Next

        ' user.dat is written only after every employee has been encoded, so a cancel or an
        ' exception leaves the existing file unchanged.
        System.IO.File.WriteAllBytes(caminhoArquivo & NOME_ARQUIVO_USUARIOS, arquivoBytes)

        ' Empty template.fp10 and template.fp10.1 files are created only if they are missing.
        ' LerDigitais fails when template.fp10.1 does not exist.
        If Not System.IO.File.Exists(caminhoArquivo & "template.fp10") Then
            System.IO.File.Create(caminhoArquivo & "template.fp10").Dispose()
        End If

        If Not System.IO.File.Exists(caminhoArquivo & NOME_ARQUIVO_DIGITAIS) Then
            System.IO.File.Create(caminhoArquivo & NOME_ARQUIVO_DIGITAIS).Dispose()
        End If

        Return resposta

    End Function


    ''' <summary>
    ''' Método que realiza a leitura do arquivo USB de digitais.
    ''' </summary>
    ''' <param name="caminhoArquivo">Caminho do diretório onde está o arquivo (template.fp10.1 é incluído automaticamente).</param>
    ''' <param name="digitais">Objeto que receberá as digitais.</param>
    ''' <returns></returns>
    Public Function LerDigitais(ByVal caminhoArquivo As String, ByRef digitais As DataTableListaDigitais) As RespostaOffline

        m_cancelar = False

        Dim resposta As New RespostaOffline
        Dim arquivoDigitais As String = caminhoArquivo & NOME_ARQUIVO_DIGITAIS

        ' Verifica se o arquivo existe
        If Not System.IO.File.Exists(arquivoDigitais) Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Arquivo", False, False) & " " & NOME_ARQUIVO_DIGITAIS & " " & Traducao._traducao.TraduzPalavra("não encontrado", False, False)
            Return resposta
        End If

        ' Loads user.dat so that each fingerprint's PIN can be matched to an employee. A missing
        ' or malformed user.dat stops the read here, and that result is returned.
        resposta = LerFuncionarios(caminhoArquivo)
        If resposta.ErroComunicacao OrElse resposta.ComunicacaoCancelada Then Return resposta

        Dim arquivoBytes() As Byte
        Dim tamanhoArquivoDigitais As Integer

        Using stream = New FileStream(arquivoDigitais, FileMode.OpenOrCreate, FileAccess.Read)
            arquivoBytes = IO.File.ReadAllBytes(arquivoDigitais)
            tamanhoArquivoDigitais = Convert.ToInt32(stream.Length)
        End Using

        Dim posicaoInicioTemplate As Integer = 0

        ' index always marks the start of the current record: each pass sets it to
        ' posicaoInicioTemplate − 1 and the For step adds 1. An empty file yields no rows and no
        ' error.
        For index As Integer = 0 To tamanhoArquivoDigitais - 1

            ' Cancela a comunicação
            If m_cancelar Then
                resposta.ComunicacaoCancelada = True
                Return resposta
            End If

            ' A single trailing byte can't hold the 2-byte length, so the file is rejected.
            If index + 1 >= tamanhoArquivoDigitais Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Arquivo inválido", False, False)
                Return resposta
            End If

            ' This is the little-endian length of the whole record, header included. Bytes 0x10
            ' 0x02 give 16 + 2 × 256 = 528, of which 522 are template data.
            Dim tamanhoDadosDigital As Integer = arquivoBytes(index) + arquivoBytes(index + 1) * 256

            ' A length below 6 (including 0, which would never move forward) or one that runs past
            ' the end of the file rejects the file. Rows already added to digitais stay there.
            If tamanhoDadosDigital < TAMANHO_BYTES_CABECALHO_TEMPLATE OrElse tamanhoDadosDigital > tamanhoArquivoDigitais - posicaoInicioTemplate Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Arquivo inválido", False, False)
                Return resposta
            End If

            Dim templateColetado(tamanhoDadosDigital - 1) As Byte
            Dim templateFormatado(tamanhoDadosDigital - TAMANHO_BYTES_CABECALHO_TEMPLATE - 1) As Byte
            Array.Copy(arquivoBytes, posicaoInicioTemplate, templateColetado, 0, tamanhoDadosDigital)
            Array.Copy(templateColetado, TAMANHO_BYTES_CABECALHO_TEMPLATE, templateFormatado, 0, templateColetado.Length - TAMANHO_BYTES_CABECALHO_TEMPLATE)

            ' The PIN in bytes 2–3 becomes decimal text, the same form LerFuncionarios gives Pin
            ' through UShort.ToString, so the string comparison below matches.
            Dim PIN As String = CType(templateColetado(2) + (templateColetado(3) * 256), String)

            ' Obtém o funcionário para tratar a lista de digitais
            Dim funcionario As Funcionario = m_funcionariosArquivoUsb.Find(Function(x) x.Pin = PIN)
            ' A fingerprint whose PIN has no user in user.dat is skipped without an error.
            If funcionario Is Nothing Then
                posicaoInicioTemplate += tamanhoDadosDigital
                index = posicaoInicioTemplate - 1
                Continue For
            End If

            Dim digital As New Digital
            digital.Dedo = templateColetado(4)
            digital.Flag = templateColetado(5)
            ' The template is stored as Base64 text encoded in code page 1252. GravarDigitais
            ' reverses this with FromBase64String.
            digital.Template = System.Text.Encoding.GetEncoding(1252).GetBytes(Convert.ToBase64String(templateFormatado))

            ' The finger byte becomes a letter (0 → "A", 3 → "D"), and the description reads
            ' TrixZK-<identifier>-<finger>-<flag>.
            digitais.IncluirLinha(funcionario.NumeroIdentificador, Chr(65 + digital.Dedo), "TrixZK-" & funcionario.NumeroIdentificador & "-" & digital.Dedo & "-" & digital.Flag, digital.Template)
            posicaoInicioTemplate += tamanhoDadosDigital
            index = posicaoInicioTemplate - 1

        Next

        Return resposta

    End Function

    ''' <summary>
    ''' Método que grava os objetos <see cref="Funcionario">Funcionários</see> no arquivo USB.
    ''' </summary>
    ''' <param name="funcionarios">Funcionários a ser gravados.</param>
    ''' <param name="caminhoArquivo">Caminho onde o arquivo será gravado (template.fp10.1 é incluído automaticamente).</param>
    ''' <returns></returns>
    Public Function GravarDigitais(ByVal caminhoArquivo As String, ByVal funcionarios As List(Of Funcionario)) As RespostaOffline

        m_cancelar = False

        ' Reloads user.dat so that existing employees keep their device PINs. BuscarFuncionarioPin
        ' adds any new employees to this list for the rest of the call.
        Dim resposta As RespostaOffline = LerFuncionarios(caminhoArquivo)
        If resposta.ErroComunicacao OrElse resposta.ComunicacaoCancelada Then Return resposta

        ' A scratch buffer of 16384 bytes per fingerprint. All records together must fit in it;
        ' otherwise Array.Copy throws, and the Catch below reports the error.
        Dim arquivoBytes(ObterQuantidadeDigitais(funcionarios) * 16 * 1024 - 1) As Byte
        Dim index As Integer = 0
        Dim tamanhoTotalDados As Integer = 0

        Try

            For Each funcionario As Funcionario In funcionarios
                For Each digital As Digital In funcionario.ListaDigitais

                    ' Cancela a comunicação
                    If m_cancelar Then
                        resposta.ComunicacaoCancelada = True
                        Return resposta
                    End If

                    ' Reverses the encoding made by LerDigitais: 1252 bytes → Base64 text → raw
                    ' template. Invalid Base64 throws and is reported through the Catch.
                    Dim templateOriginal() As Byte = System.Convert.FromBase64String(System.Text.Encoding.GetEncoding(1252).GetString(digital.Template))
                    ' The record length counts the whole decoded template plus the 6-byte header,
                    ' not the shorter output of ObterTemplate. The bytes after the copied payload
                    ' therefore stay zero.
                    Dim tamanhoDadosTemplate As Integer = templateOriginal.Length + TAMANHO_BYTES_CABECALHO_TEMPLATE
                    Dim templateFormatado() As Byte = ObterTemplate(templateOriginal)
                    Dim arquivoTemplate(tamanhoDadosTemplate - 1) As Byte

                    ' The header goes in first and then the payload; both write into the same
                    ' array in place.
                    PreencherCabecalhoArquivoTemplate(arquivoTemplate, digital, funcionario.NumeroIdentificador)
                    PreencherArquivoTemplate(arquivoTemplate, templateFormatado)

                    Array.Copy(arquivoTemplate, 0, arquivoBytes, index, tamanhoDadosTemplate)
                    index += tamanhoDadosTemplate
                    tamanhoTotalDados += tamanhoDadosTemplate
                Next
            Next

            ' Only the bytes actually filled are written, so no fingerprints means an empty
            ' template.fp10.1. The file is written after every fingerprint has been encoded, so a
            ' cancel or an error leaves the old file.
            Dim arquivoBytesAjustado(tamanhoTotalDados - 1) As Byte
            Array.Copy(arquivoBytes, arquivoBytesAjustado, tamanhoTotalDados)
            System.IO.File.WriteAllBytes(caminhoArquivo & NOME_ARQUIVO_DIGITAIS, arquivoBytesAjustado)

        Catch ex As Exception
            ' Any failure is logged and returned as ErroComunicacao together with the exception
            ' message.
            Aplicacao.GravarErro(ex)
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Houve um erro inesperado na comunicação:", False, False) & " " & ex.Message
        End Try

        Return resposta

    End Function

    ''' <summary>
    ''' Método que pode ser chamado para cancelar a comunicação durante o processamento.
    ''' </summary>
    Public Sub CancelarComunicacao()

        ' The running operation sees the flag at its next check and returns with
        ' ComunicacaoCancelada set. The writing methods return before they write their file.
        m_cancelar = True

    End Sub

    ''' <summary>
    ''' Replaces the contents of m_funcionariosArquivoUsb with the users in user.dat. LerDigitais
    ''' and GravarDigitais call it before they match fingerprints.
    ''' </summary>
    Private Function LerFuncionarios(ByVal caminhoArquivo As String) As RespostaOffline

        m_cancelar = False
        m_funcionariosArquivoUsb.Clear()

        Dim resposta As New RespostaOffline
        Dim arquivoFuncionarios As String = caminhoArquivo & NOME_ARQUIVO_USUARIOS

        ' Verifica se os arquivos existem
        If Not System.IO.File.Exists(arquivoFuncionarios) Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Arquivo", False, False) & " " & NOME_ARQUIVO_USUARIOS & " " & Traducao._traducao.TraduzPalavra("não encontrado", False, False)
            Return resposta
        End If

        Dim tamanhoArquivo As Integer

        Using stream = New FileStream(arquivoFuncionarios, FileMode.OpenOrCreate, FileAccess.Read)
            tamanhoArquivo = Convert.ToInt32(stream.Length)
        End Using

        ' A length that is not a multiple of 72 rejects the file before any user is read. An empty
        ' file gives an empty list.
        If tamanhoArquivo Mod TAMANHO_BYTES_DADOS_USUARIO <> 0 Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = Traducao._traducao.TraduzPalavra("Arquivo inválido", False, False)
            Return resposta
        End If

        Dim arquivoBytes() As Byte = System.IO.File.ReadAllBytes(arquivoFuncionarios)
        Dim quantidade As Integer = tamanhoArquivo \ TAMANHO_BYTES_DADOS_USUARIO

        For index As Integer = 0 To quantidade - 1

            ' Cancela a comunicação
            If m_cancelar Then
                resposta.ComunicacaoCancelada = True
                Return resposta
            End If

            Dim dadosUsuario(TAMANHO_BYTES_DADOS_USUARIO - 1) As Byte

            For i As Integer = 0 To TAMANHO_BYTES_DADOS_USUARIO - 1
                dadosUsuario(i) = arquivoBytes(index * TAMANHO_BYTES_DADOS_USUARIO + i)
            Next

            Dim senha(7) As Byte
            Dim nome(23) As Byte
            Dim horarios(7) As Byte
            Dim numeroIdentificador(23) As Byte

            ' Pin, Privilegio and Grupo come from the deserialized record. The text fields below
            ' are copied straight from their byte offsets in the same 72 bytes.
            Dim serializavel As Serializacao.UsuarioUsbSerializavel = Serializacao.Desserializar(dadosUsuario, GetType(Serializacao.UsuarioUsbSerializavel))

            Dim funcionario As New Funcionario
            funcionario.Pin = serializavel.Pin.ToString
            funcionario.Privilegio = CType(serializavel.Privilegio, TipoPrivilegio)
            funcionario.Grupo = serializavel.Grupo

            Array.Copy(dadosUsuario, 3, senha, 0, senha.Length)
            ' The decoded strings keep their zero-byte padding as trailing NUL characters; nothing
            ' here trims them.
            funcionario.Senha = System.Text.Encoding.Default.GetString(senha)

            Array.Copy(dadosUsuario, 11, nome, 0, nome.Length)
            funcionario.Nome = System.Text.Encoding.Default.GetString(nome)

            Array.Copy(dadosUsuario, 40, horarios, 0, horarios.Length)
            ' Horarios holds the 8 raw bytes of the four schedule values decoded as text, not as
            ' numbers.
            funcionario.Horarios = System.Text.Encoding.Default.GetString(horarios)

            Array.Copy(dadosUsuario, 48, numeroIdentificador, 0, numeroIdentificador.Length)
            ' The identifier is parsed as an integer and turned back into text, so leading zeros
            ' are lost ("0042" becomes "42"). Text that doesn't parse throws out of this method.
            funcionario.NumeroIdentificador = Convert.ToInt32(System.Text.Encoding.Default.GetString(numeroIdentificador)).ToString

            funcionario.Cartao = 0
            For i As Integer = 35 To 38
                ' Rebuilds the little-endian card number: 16^(2k) equals 256^k, so bytes E8 03 00
                ' 00 give 232 + 3 × 256 = 1000.
                funcionario.Cartao += Convert.ToInt32(dadosUsuario(i) * Math.Pow(16, (2 * (i - 35))))
            Next

            m_funcionariosArquivoUsb.Add(funcionario)

        Next

        Return resposta

    End Function

    ''' <summary>
    ''' With NIdentificador the card number is the identifier itself. Otherwise it is the
    ''' provisional number, or 0 when that is Nothing. Non-numeric text throws from Convert.ToInt32.
    ''' </summary>
    Private Function BuscarNumeroCartao(ByVal numeroIdentificador As String, ByVal numeroProvisorio As String, ByVal tipoNumero As TiposNumero) As Integer

        If tipoNumero = TiposNumero.NIdentificador Then
            Return Convert.ToInt32(numeroIdentificador)
        ElseIf numeroProvisorio Is Nothing Then
            Return 0
        Else
            Return Convert.ToInt32(numeroProvisorio)
        End If

    End Function

    ''' <summary>
    ''' The record array must already have its final length, because Tamanho is taken from it. A
    ''' record longer than 65535 bytes makes Convert.ToUInt16 throw.
    ''' </summary>
    Private Sub PreencherCabecalhoArquivoTemplate(ByRef arquivoTemplate() As Byte, ByVal digital As Digital, ByVal numeroIdentificador As String)

        ' Grava o cabeçalho no início do registro do template.
        Dim cabecalho As New Serializacao.TemplateUsbSerializavel
        cabecalho.Tamanho = Convert.ToUInt16(arquivoTemplate.Length)
        cabecalho.Dedo = Convert.ToByte(digital.Dedo)
        cabecalho.Flag = Convert.ToByte(digital.Flag)
        ' Looks up or assigns the device PIN; this may add the employee to
        ' m_funcionariosArquivoUsb.
        cabecalho.Pin = BuscarFuncionarioPin(numeroIdentificador)

        ' Copia o cabeçalho no registro como array.
        Array.Copy(Serializacao.Serializar(cabecalho), arquivoTemplate, TAMANHO_BYTES_CABECALHO_TEMPLATE)

    End Sub

    ''' <summary>
    ''' The template must fit in the record after the header; a longer one makes Array.Copy throw.
    ''' </summary>
    Private Sub PreencherArquivoTemplate(ByRef arquivoTemplate() As Byte, ByVal template() As Byte)

        ' Copia o template no registro, após o cabeçalho.
        Array.Copy(template, 0, arquivoTemplate, TAMANHO_BYTES_CABECALHO_TEMPLATE, template.Length)

    End Sub

    ''' <summary>
    ''' Matches against NumeroIdentificador in the form LerFuncionarios stores it. An identifier
    ''' written with leading zeros therefore doesn't match and gets a new PIN.
    ''' </summary>
    Private Function BuscarFuncionarioPin(ByVal numeroIdentificador As String) As UShort

        Dim funcionarioPin As UShort = 0

        Dim funcionario As Funcionario = m_funcionariosArquivoUsb.Find(Function(x) x.NumeroIdentificador = numeroIdentificador)

        ' Não encontrou o usuário, atribui o próximo PIN disponível para ele
        If funcionario Is Nothing Then
            ' A new PIN is the first one above the number of known users that no user has. With
            ' 40 users, the first unknown employee gets 41 and the next gets 42, skipping any PIN
            ' in use. The employee joins the list, so all their fingerprints get that PIN; the
            ' list is read from user.dat again at the start of each GravarDigitais call.
            funcionarioPin = Convert.ToUInt16(m_funcionariosArquivoUsb.Count + 1)
            While m_funcionariosArquivoUsb.Exists(Function(x) x.Pin = funcionarioPin.ToString)
                funcionarioPin += 1US
            End While
            m_funcionariosArquivoUsb.Add(New Funcionario With {.NumeroIdentificador = numeroIdentificador, .Pin = funcionarioPin.ToString})
        Else
            ' An existing user keeps the PIN read from user.dat.
            funcionarioPin = Convert.ToUInt16(funcionario.Pin)
        End If

        Return funcionarioPin

    End Function

    ''' <summary>
    ''' Drops the last 10 bytes by turning the template into hex text, cutting 20 hex digits and
    ''' parsing the rest back two digits at a time. Example: 30 bytes → 60 digits → 40 left → an
    ''' array with upper bound 20, holding the first 20 input bytes plus a final zero. Fewer than 10
    ''' input bytes makes Substring throw.
    ''' </summary>
    Private Function ObterTemplate(ByVal dadosTemplate() As Byte) As Byte()

        Dim templateHex As String = BitConverter.ToString(dadosTemplate).Replace("-", "")
        templateHex = templateHex.Substring(0, templateHex.Length - 20)
        Dim templateBytes(templateHex.Length \ 2) As Byte
        Dim index As Integer = 0

        While index <= templateHex.Length - 1
            If Byte.TryParse(templateHex.Substring(index, 2), Globalization.NumberStyles.HexNumber, Nothing, templateBytes(index \ 2)) = False Then
                templateBytes(index \ 2) = 0
            End If
            index += 2
        End While

        Return System.Text.Encoding.Default.GetBytes(System.Text.Encoding.Default.GetString(templateBytes))

    End Function

    ''' <summary>
    ''' Total number of fingerprints across all employees, used only to size the GravarDigitais
    ''' buffer.
    ''' </summary>
    Private Function ObterQuantidadeDigitais(ByVal funcionarios As List(Of Funcionario)) As Integer

        Dim quantidadeDigitais As Integer = 0

        For Each funcionario As Funcionario In funcionarios
            quantidadeDigitais += funcionario.ListaDigitais.Count
        Next

        Return quantidadeDigitais

    End Function

End Class
