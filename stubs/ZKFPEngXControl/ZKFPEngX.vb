' Stand-in for the fingerprint scanner control ZKFPEngXControl.ZKFPEngX (ActiveX), which can't be
' had here: a plain scanner. The finger on it is the image file that the variable ZKFP_DEDO names;
' InitEngine fails without one. After InitEngine the control raises OnImageReceived and OnCapture
' on the UI thread (a WinForms timer, which the caller's DoEvents loop runs). The template is the
' image reduced to 16 x 16 grey levels, in hex; the quality grows with the image's contrast, and
' two templates match when their grey levels differ little.
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Namespace ZKFPEngXControl

    Public Class ZKFPEngX

        Public Const VARIAVEL_DEDO As String = "ZKFP_DEDO"
        Private Const LADO As Integer = 16
        ' The mean difference of grey levels, 0 to 255, under which two templates are the same finger.
        Private Const DIFERENCA_MAXIMA As Double = 24

        Public Event OnImageReceived(ByRef imagemValida As Boolean)
        Public Event OnCapture(capturaValida As Boolean, resultado As Object)

        Public Property FPEngineVersion As String
        Public ReadOnly Property LastQuality As Integer
            Get
                Return _qualidade
            End Get
        End Property

        Private _imagem As Byte()
        Private _template As String
        Private _qualidade As Integer
        Private WithEvents _relogio As Timer

        Public Function InitEngine() As Integer
            Dim arquivo = Environment.GetEnvironmentVariable(VARIAVEL_DEDO)
            If String.IsNullOrEmpty(arquivo) OrElse Not File.Exists(arquivo) Then Return 1
            _imagem = File.ReadAllBytes(arquivo)
            _relogio = New Timer With {.Interval = 50, .Enabled = True}
            Return 0
        End Function

        Public Function CreateFPCacheDBEx() As Integer
            Return 1
        End Function

        Public Sub EndEngine()
            If _relogio IsNot Nothing Then _relogio.Dispose()
            _relogio = Nothing
        End Sub

        Private Sub Capturar(sender As Object, e As EventArgs) Handles _relogio.Tick
            _relogio.Enabled = False
            Dim niveis = NiveisDeCinza()
            Dim valida = niveis IsNot Nothing
            If valida Then
                _template = String.Concat(niveis.Select(Function(n) n.ToString("X2")))
                Dim media = niveis.Average(Function(n) CDbl(n))
                Dim desvio = Math.Sqrt(niveis.Average(Function(n) (n - media) ^ 2))
                _qualidade = CInt(Math.Min(100, desvio * 100 / 64))
            End If
            RaiseEvent OnImageReceived(valida)
            RaiseEvent OnCapture(valida, Nothing)
        End Sub

        ' The image's grey levels, 16 x 16, or Nothing when the file is no image.
        Private Function NiveisDeCinza() As Byte()
            Try
                Using fluxo As New MemoryStream(_imagem), original As New Bitmap(fluxo), reduzida As New Bitmap(original, LADO, LADO)
                    Return (From y In Enumerable.Range(0, LADO) From x In Enumerable.Range(0, LADO)
                            Let cor = reduzida.GetPixel(x, y) Select CByte((CInt(cor.R) + cor.G + cor.B) \ 3)).ToArray()
                End Using
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Public Function GetTemplateAsString() As String
            Return _template
        End Function

        Public Function GetFingerImage(ByRef imagem As Object) As Boolean
            imagem = _imagem
            Return _imagem IsNot Nothing
        End Function

        Public Function VerFingerFromStr(primeiro As String, segundo As String, aprender As Boolean, ByRef registroAlterado As Boolean) As Boolean
            registroAlterado = False
            If String.IsNullOrEmpty(primeiro) OrElse primeiro.Length <> segundo.Length Then Return False
            Dim diferenca = Enumerable.Range(0, primeiro.Length \ 2).Average(
                Function(i) Math.Abs(Convert.ToInt32(primeiro.Substring(i * 2, 2), 16) - Convert.ToInt32(segundo.Substring(i * 2, 2), 16)))
            Return diferenca < DIFERENCA_MAXIMA
        End Function

    End Class

End Namespace
