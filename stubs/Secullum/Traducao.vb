' Stand-in for the maker's translation library Secullum.Traducao. LerArquivoIdioma reads the
' plain text file idioma.txt in CaminhoApp when there is one: the language number on the first
' line, then one "original=translation" a line. Without it the language is Portuguese and every
' text comes back as given.
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms

Namespace Secullum.Traducao

    ''' <summary>
    ''' LerArquivoIdioma has to run before any text is translated; until then, and whenever the
    ''' language is Portuguese, TraduzPalavra gives back its text unchanged. TraduzTela translates
    ''' the form's title, then walks every nested control, its tooltip and any grid's column
    ''' headers, and only the title gets the all-capitals option.
    ''' </summary>
    Public Enum Idiomas
        Portugues = 0
        Ingles = 1
        Espanhol = 2
    End Enum

    Public Class Traducao

        Public Property CaminhoApp As String = ""
        Public Property Idioma As Idiomas = Idiomas.Portugues

        Private ReadOnly _palavras As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub LerArquivoIdioma()
            Dim arquivo = Path.Combine(CaminhoApp, "idioma.txt")
            _palavras.Clear()
            Idioma = Idiomas.Portugues
            If Not File.Exists(arquivo) Then Return

            Dim linhas = File.ReadAllLines(arquivo)
            If linhas.Length = 0 Then Return
            Idioma = CType(CInt(linhas(0)), Idiomas)
            For Each linha In linhas
                Dim separador = linha.IndexOf("="c)
                If separador > 0 Then _palavras(linha.Substring(0, separador)) = linha.Substring(separador + 1)
            Next
        End Sub

        Public Function TraduzPalavra(texto As String, Optional primeiraLetraMaiuscula As Boolean = False, Optional maiusculas As Boolean = False) As String
            Dim traduzido As String = Nothing
            If Idioma = Idiomas.Portugues OrElse String.IsNullOrEmpty(texto) OrElse Not _palavras.TryGetValue(texto, traduzido) Then Return texto
            If maiusculas Then Return traduzido.ToUpper()
            If primeiraLetraMaiuscula Then Return Char.ToUpper(traduzido(0)) & traduzido.Substring(1).ToLower()
            Return traduzido
        End Function

        Public Sub TraduzTela(formulario As Form, dica As ToolTip, primeiraLetraMaiuscula As Boolean, maiusculas As Boolean)
            formulario.Text = TraduzPalavra(formulario.Text, primeiraLetraMaiuscula, maiusculas)
            TraduzControles(formulario, dica, primeiraLetraMaiuscula)
        End Sub

        Private Sub TraduzControles(pai As Control, dica As ToolTip, primeiraLetraMaiuscula As Boolean)
            For Each controle As Control In pai.Controls
                controle.Text = TraduzPalavra(controle.Text, primeiraLetraMaiuscula)
                If dica IsNot Nothing Then dica.SetToolTip(controle, TraduzPalavra(dica.GetToolTip(controle), primeiraLetraMaiuscula))
                If TypeOf controle Is DataGridView Then TraduzGrid(CType(controle, DataGridView), primeiraLetraMaiuscula)
                TraduzControles(controle, dica, primeiraLetraMaiuscula)
            Next
        End Sub

        Public Sub TraduzGrid(grade As DataGridView, primeiraLetraMaiuscula As Boolean)
            For Each coluna As DataGridViewColumn In grade.Columns
                coluna.HeaderText = TraduzPalavra(coluna.HeaderText, primeiraLetraMaiuscula)
            Next
        End Sub

    End Class

End Namespace
