''' <summary>
''' Holds one record as plain properties: two strings, a date and two flags, with no logic of its
''' own.
''' </summary>
Public Class Marcacao

    Public Property Matricula As String
    Public Property Data As DateTime
    Public Property Hora As String
    Public Property Saida As Boolean
    Public Property Negado As Boolean

End Class
