' Shared by the VB test projects: answers the message boxes that the forms show, from any thread,
' as their user does. Each box is closed with the answer given, and its text is kept in Textos.
Imports System.Reflection
Imports System.Threading

Public Class Mensagens
    Implements IDisposable

    Public ReadOnly Textos As New List(Of String)
    Private ReadOnly _resposta As DialogResult
    Private ReadOnly _respondidas As New HashSet(Of Form)
    Private _ativo As Boolean = True

    Public Sub New(Optional resposta As DialogResult = DialogResult.OK)
        _resposta = resposta
        Call New Thread(AddressOf Responder) With {.IsBackground = True}.Start()
    End Sub

    Private Sub Responder()
        While _ativo
            Thread.Sleep(100)
            ' A responder disposed during the sleep answers no more boxes.
            If Not _ativo Then Exit While
            Try
                For Each caixa In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Not _respondidas.Contains(f)).ToArray()
                    _respondidas.Add(caixa)
                    SyncLock Textos
                        Textos.Add(CStr(caixa.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caixa)))
                    End SyncLock
                    caixa.BeginInvoke(Sub() caixa.DialogResult = _resposta)
                Next
            Catch ex As InvalidOperationException
                ' The list of open forms changed while it was read: it is read again.
            End Try
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _ativo = False
    End Sub

End Class
