''' <summary>
''' Strips leading zeros from trimmed text and keeps the rest unchanged.
''' </summary>
Module FuncoesString

    Public Function TirarZerosEsquerda(ByVal texto As String) As String
        If texto Is Nothing Then Return String.Empty

        ' An all-zero input like "000" returns an empty string, not "0".
        Dim str As String = String.Empty
        ' Trimming first lets " 007" yield "7" instead of stopping at the space.
        texto = texto.Trim

        For i As Integer = 0 To texto.Length - 1
            If texto.Chars(i) <> "0"c Then
                ' Inner zeros stay, so "0100" yields "100".
                str = texto.Substring(i)
                Exit For
            End If
        Next

        Return str
    End Function

End Module
