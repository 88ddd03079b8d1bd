Imports System.IO
Imports System.Windows.Forms

Public Class frmREJEITADOS

    ''' <summary>
    ''' Bound to the grid as its DataSource, so rows added here appear on screen and are the ones
    ''' written when saving.
    ''' </summary>
    Dim _dataTableRejeitados As DataTable

    Public Sub New()

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        AjustarTela()
    End Sub

    Private Sub AjustarTela()
        ' Columns are added before binding; the grid generates its columns in this order, so
        ' indexes 0-2 in Load mean name, PIS and reason.
        _dataTableRejeitados = New DataTable()
        _dataTableRejeitados.Columns.Add("nome", GetType(String))
        _dataTableRejeitados.Columns.Add("pis", GetType(String))
        _dataTableRejeitados.Columns.Add("motivo", GetType(String))

        With dgvGRADE
            .DataSource = _dataTableRejeitados
        End With
    End Sub

    ''' <summary>
    ''' Appends to any rows already present; calling twice lists the same employees twice.
    ''' </summary>
    Public Sub AdicionarListaRejeitados(ByVal listaFuncionariosRejeitados As List(Of Funcionario))
        For Each funcionario As Funcionario In listaFuncionariosRejeitados

            _dataTableRejeitados.Rows.Add(
                New Object() {funcionario.Nome, funcionario.Pis, funcionario.MotivoRejeicao})

        Next
    End Sub

    Private Sub btnSALVAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR.Click
        Dim dlgSalvar As New SaveFileDialog
        ' Hyphens stand in for the date and time separators, since '/' and ':' are not allowed in
        ' file names.
        dlgSalvar.FileName = String.Format("ListaRejeitados {0}.txt", Now.ToString("dd-MM-yy HH-mm-ss"))
        dlgSalvar.Filter = _traducao.TraduzPalavra("Arquivos Texto", False, False) & " (*.txt)|*.txt|" & _traducao.TraduzPalavra("Todos os arquivos", False, False) & " (*.*)|*.*"
        If dlgSalvar.ShowDialog <> Windows.Forms.DialogResult.OK Then
            dlgSalvar.Dispose()
            Return
        End If

        btnSALVAR.Enabled = False
        Cursor = Cursors.WaitCursor

        Try
            ' Fixed-width lines: the name fills 100 characters and the PIS 20, so the reason
            ' starts at column 123. PadRight never truncates, so longer values push the later
            ' fields right.
            Using arq As New StreamWriter(dlgSalvar.FileName)
                For Each row As DataRow In _dataTableRejeitados.Rows
                    arq.Write(row("nome").ToString.PadRight(100))
                    arq.Write(" ")
                    arq.Write(row("pis").ToString.PadRight(20))
                    arq.Write(" ")
                    arq.Write(row("motivo"))
                    arq.WriteLine()
                Next
            End Using
        Catch ex As Exception
            ' The error is logged and shown, and execution continues so the cursor and button are
            ' restored.
            GravarErro(ex)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

        dlgSalvar.Dispose()

        Cursor = Cursors.Default
        btnSALVAR.Enabled = True
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmREJEITADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono makes the grid's columns again when the form is created, so they are set up here.
        With dgvGRADE
            .Columns(0).Width = 250
            .Columns(0).HeaderText = "Nome"
            .Columns(1).Width = 120
            .Columns(1).HeaderText = "PIS"
            .Columns(2).Width = 350
            .Columns(2).HeaderText = "Motivo"
        End With
        ' Runs at Load, after the Portuguese texts are set.
        _traducao.TraduzTela(Me, Nothing, False, False)
    End Sub
End Class
