' The form collects offline records from one device and reports the result in a message box. On
' Load it reads the device code and the first line of that device's config file into
' m_dadosEquipamento. On Shown it runs Coleta on a worker thread and polls from the UI thread
' until that thread ends or Cancel is pressed. Once the loop stops, End shuts the whole
' application down, so cancelling does not wait for the worker thread.
Imports System.Threading

Public Class frmRECEBER

    Private m_comunicacao As New Comunicacao
    Private m_bancoDeDados As BancoDeDados
    Private m_retorno As New Comunicacao.RetornoComunicacao
    Private m_dadosEquipamento As New Comunicacao.DadosEquipamento
    ''' <summary>
    ''' Set by the Cancel button and read by the polling loop in frmRECEBER_Shown.
    ''' </summary>
    Private m_cancelou As Boolean

    Public Sub New()
        InitializeComponent()
        ' Load is wired here while Shown uses Handles, and Load fires first, so the configuration
        ' is in place before Coleta starts.
        AddHandler Load, AddressOf frmRECEBER_Load
    End Sub

    Private Sub Coleta()
        Dim retorno As Comunicacao.RetornoComunicacao
        retorno = m_comunicacao.ReceberRegistrosOffline(m_dadosEquipamento, False)

        ' This runs on the worker thread, so either message is shown from outside the UI thread.
        If retorno.Erro Then
            m_bancoDeDados.ExibirMensagem(retorno.Mensagem, MsgBoxStyle.Critical)
        Else
            m_bancoDeDados.ExibirMensagem(traducao.TraduzPalavra("Recebimento dos dados concluído com sucesso"), MsgBoxStyle.Information)
        End If


    End Sub

    Private Sub frmRECEBER_Load(ByVal sender As Object, ByVal e As EventArgs)
        m_bancoDeDados = BancoDeDados.RetornarSessao
        CarregarConfiguracoes()
        TraduzTela(Me, Nothing)
    End Sub

    Private Sub CarregarConfiguracoes()

        Try
            Dim caminho As String

            caminho = RetornaCaminhoArquivoConfigs()

            ' If the config file is missing, both Codigo and Config keep their defaults and the
            ' collection still runs.
            If IO.File.Exists(caminho) Then
                Using leitorDoArquivo As New IO.StreamReader(caminho, System.Text.Encoding.Default)
                    m_dadosEquipamento.Codigo = m_bancoDeDados.CodigoEquipamento.ToString
                    ' Only the first line of the file is used as the device configuration.
                    m_dadosEquipamento.Config = leitorDoArquivo.ReadLine

                    leitorDoArquivo.Close()
                End Using
            End If

        Catch ex As Exception
            m_bancoDeDados.ExibirMensagem("Falha ao carregar dados de configuração", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click

        m_cancelou = True

    End Sub

    Private Sub frmRECEBER_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim threadColeta As Thread

        threadColeta = New Thread(AddressOf Coleta)

        threadColeta.Start()

        ' DoEvents keeps the form responsive, which is what lets a Cancel click set m_cancelou
        ' while this loop runs.
        While threadColeta.IsAlive AndAlso Not m_cancelou
            Thread.Sleep(50)
            Application.DoEvents()
        End While

        ' The statement below ends the process, so a collection still running at that point is cut
        ' off.
        m_cancelou = False

        End

    End Sub

End Class
