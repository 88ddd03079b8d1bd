''' <summary>
''' Holds one fingerprint: finger number, template as string and bytes, and a flag.
''' </summary>
Public Class Digital
    Public Property Dedo As Integer
    Public Property TemplateCodigo As String
    Public Property Template As Byte()
    Public Property Flag As Integer
End Class
