Imports System.IO
Imports System.Threading

Public Class ScannerDigitais

    '// Qualidades mínimas
    Public Const CONFIG_TRIX_ZK_Qualidade_Minima As Integer = 70

    Private WithEvents hamster As ZKFPEngXControl.ZKFPEngX
    Private hamsterHandler As Integer
    Private capturouTemplateDedo As Boolean
    Private capturouImagemDedo As Boolean

    Private Function InicializarScanner() As Boolean

        '// Inicializa variáveis
        hamster = New ZKFPEngXControl.ZKFPEngX
        ' A nonzero result means the engine failed to start. Flags and cache are then not set up,
        ' but the caller still ends the engine.
        If hamster.InitEngine() <> 0 Then

            '// Em caso de erro retorna false
            Return False

        End If

        '// Inicializa variáveis
        capturouTemplateDedo = False
        capturouImagemDedo = False
        hamster.FPEngineVersion = "10"
        hamsterHandler = hamster.CreateFPCacheDBEx()

        '// Caso não haja erro, retorna true
        Return True

    End Function

    Private Sub FinalizarScanner()

        '// Finaliza o scanner
        hamster.EndEngine()
        hamster = Nothing

    End Sub

    ''' <summary>
    ''' Invalid captures leave the flag False, so the wait keeps going until a valid one or the
    ''' timeout.
    ''' </summary>
    Private Sub hamster_OnCapture(ByVal ehCapturaValida As Boolean, ByVal resultadoIdentificacao As Object) Handles hamster.OnCapture
        '// Seta quando uma digital é capturada no scanner
        If ehCapturaValida Then
            capturouTemplateDedo = True
        End If
    End Sub

    Private Sub hamster_OnImageReceived(ByRef ehImagemValida As Boolean) Handles hamster.OnImageReceived
        '// Seta quando uma imagem é capturada
        If ehImagemValida Then
            capturouImagemDedo = True
        End If
    End Sub

    Private Function CapturarDigital() As TemplateScanner

        Dim timeoutAtingido As Boolean
        Dim contadorMilisegundos As Integer

        '// Aguarda captura por até 10 segundos
        While Not capturouTemplateDedo OrElse Not capturouImagemDedo

            '// Aguarda 10 milisegundos
            Thread.Sleep(10)
            ' Lets the control's events reach this thread while looping. Without it neither flag
            ' can be set and every capture times out.
            Application.DoEvents()

            ' Counts only the sleeps: 1000 passes of 10 ms give 10000. Time spent in DoEvents is
            ' not counted, so the real wait can be longer.
            contadorMilisegundos += 10
            If contadorMilisegundos >= 10000 Then

                '// Caso tenha excedido 10 segundos mostra timeout
                timeoutAtingido = True
                Exit While

            End If

        End While

        Dim templateScanner As New TemplateScanner

        If timeoutAtingido Then

            '// Caso timeout foi atingido define o objeto
            templateScanner.OcorreuTimeout = True

        Else

            '// Obtém os dados da digital escaneada
            templateScanner = ObterDadosDigitalCapturada()

        End If

        '// Retorna informações capturadas
        Return templateScanner
    End Function

    Private Function ObterDadosDigitalCapturada() As TemplateScanner

        Dim templateScanner As New TemplateScanner

        '// Seta os demais dados do template
        templateScanner.Template = ENCODING_WINDOWS_1252.GetBytes(hamster.GetTemplateAsString)
        templateScanner.Imagem = ObterImagemDigitalCapturada()
        templateScanner.Qualidade = hamster.LastQuality

        '// Retorna os dados obtidos pelo scanner
        Return templateScanner
    End Function

    Private Function ObterImagemDigitalCapturada() As Bitmap

        ' GetFingerImage fills this by reference. The Byte() cast below throws if it gets anything
        ' else, and the caller's Try handles that.
        Dim imagemBytes As Object = New Object

        '// Obtém a imagem do scanner em forma de bytes
        hamster.GetFingerImage(imagemBytes)

        '// Converte os bytes da imagem capturada em um bitmap
        ' A Bitmap reads its source stream for as long as it lives, so the MemoryStream, which
        ' holds no unmanaged resource, is left open for it.
        Dim imagemBitmap As Bitmap
        Dim memoryStream As New MemoryStream(CType(imagemBytes, Byte()))
        imagemBitmap = New Bitmap(memoryStream)

        Return imagemBitmap

    End Function

    Private Function TemplatesSaoIguais(ByVal primeiraTemplate As Byte(), ByVal segundaTemplate As Byte()) As Boolean

        '// Converte os templates em string
        Dim primeiraTemplateString As String = ENCODING_WINDOWS_1252.GetString(primeiraTemplate)
        Dim segundaTemplateString As String = ENCODING_WINDOWS_1252.GetString(segundaTemplate)

        '// Chama o método de comparar as digitais das duas templates
        Dim resultadoComparacao As Boolean
        Return hamster.VerFingerFromStr(primeiraTemplateString, segundaTemplateString, False, resultadoComparacao)

    End Function

    ''' <summary>
    ''' Passing Nothing as templateComparacao skips the match check. The checks run in order and
    ''' only the first failure's message is kept, so a mismatch is reported before low quality.
    ''' </summary>
    Public Function CapturarDigital(ByVal templateComparacao As Byte()) As TemplateScanner

        Dim templateScanner As New TemplateScanner
        Dim qualidadeMinima As Integer = CONFIG_TRIX_ZK_Qualidade_Minima

        ' Any exception becomes a generic failure. Finally always ends the engine, even when
        ' InitEngine failed.
        Try
            '// Inicializa o scanner
            If InicializarScanner() Then
                '// Aguarda a digital ser scaneada
                templateScanner = CapturarDigital()

                '// Caso ocorreu timeout inforna ao usuário
                If templateScanner.OcorreuTimeout Then
                    templateScanner.Falha = True
                    templateScanner.MensagemFalha = traducao.TraduzPalavra("Tempo de captura excedido", False, False)

                    '// Caso template esteja vazio indica falha
                ElseIf templateScanner.Template Is Nothing Then
                    templateScanner.Falha = True
                    templateScanner.MensagemFalha = traducao.TraduzPalavra("Houve um erro ao capturar a digital", False, False)

                    '// Caso as digitais não sejam iguais informa ao usuário
                ElseIf templateComparacao IsNot Nothing AndAlso Not TemplatesSaoIguais(templateScanner.Template, templateComparacao) Then
                    templateScanner.Falha = True
                    templateScanner.MensagemFalha = traducao.TraduzPalavra("Digital não é semelhante à última informada", False, False)

                ElseIf templateScanner.Qualidade < qualidadeMinima Then
                    templateScanner.Falha = True
                    templateScanner.MensagemFalha = traducao.TraduzPalavra("A imagem capturada não é de boa qualidade. Por favor, tente posicionar o dedo no centro do scanner", False, False)

                End If
            Else
                '// Caso não tenha inicializado o scanner retorna para o usuário
                templateScanner.Falha = True
                templateScanner.MensagemFalha = traducao.TraduzPalavra("Não foi possível inicializar comunicação com o scanner", False, False)
            End If

        Catch ex As Exception
            templateScanner.Falha = True
            templateScanner.MensagemFalha = traducao.TraduzPalavra("Houve um erro inesperado", False, False) & " " & traducao.TraduzPalavra("ao comunicar com o scanner", False, False)
        Finally
            '// Finaliza o scanner
            FinalizarScanner()
        End Try


        '// Retorna a classe informando os dados do erro e a foto do dedo capturado
        Return templateScanner

    End Function

End Class
