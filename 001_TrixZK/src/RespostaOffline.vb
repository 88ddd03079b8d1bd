''' <summary>
''' Bundles two flags, an error message, and a Funcionario list that starts empty.
''' </summary>
Public Class RespostaOffline
    Public Property ComunicacaoCancelada As Boolean
    Public Property ErroComunicacao As Boolean
    Public Property MensagemErro As String
    Public Property ListaFuncionariosRejeitados As New List(Of Funcionario)

End Class
