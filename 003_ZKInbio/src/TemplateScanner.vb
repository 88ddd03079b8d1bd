Public Class TemplateScanner

    ''' <summary>
    ''' Informa se ocorreu uma falha ao capturar a digital
    ''' </summary>
    Public Property Falha As Boolean

    ''' <summary>
    ''' Mensagem a ser exibida ao usuário caso houve uma falha
    ''' </summary>
    Public Property MensagemFalha As String

    ''' <summary>
    ''' Template capturado pelo scanner
    ''' </summary>
    Public Property Template As Byte()

    ''' <summary>
    ''' Imagem capturada pelo scanner
    ''' </summary>
    Public Property Imagem As Image

    ''' <summary>
    ''' Qualidade da imagem
    ''' </summary>
    Public Property Qualidade As Integer

    ''' <summary>
    ''' Set only when the ten-second wait runs out. Template, Imagem and Qualidade are then left
    ''' unset and Falha is raised.
    ''' </summary>
    Public Property OcorreuTimeout As Boolean

    Public Property BytesImagem() As Byte()

End Class
