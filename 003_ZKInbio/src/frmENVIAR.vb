' Sends the current date and time or the employee list to a device, using the config line read at
' load and the device code from the shared database session. Each send disables the links, runs
' the Comunicacao call on a worker thread and polls until that thread ends or Cancel is clicked.
' The result is then taken from m_retorno. When the session's automatic flags are set, the form
' runs the flagged sends itself during Load and closes.
Imports System.Threading
Imports System.IO

Public Class frmENVIAR

   Private m_comunicacao As Comunicacao = New Comunicacao
   Private m_bancoDeDados As BancoDeDados
   ''' <summary>
   ''' Written by the worker threads and read on the UI thread only once the wait loop sees the
   ''' worker has ended.
   ''' </summary>
   Private m_retorno As Comunicacao.RetornoComunicacao = New Comunicacao.RetornoComunicacao
   Private m_dadosEquipamento As Comunicacao.DadosEquipamento = New Comunicacao.DadosEquipamento

   ''' <summary>
   ''' Set by the Cancel button and checked by both wait loops; each send clears it when it
   ''' finishes.
   ''' </summary>
   Private m_cancelou As Boolean

   Private Sub frmENVIAR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

      m_bancoDeDados = BancoDeDados.RetornarSessao

      CarregarConfiguracoes()

      AjustarTela()

      m_comunicacao = New Comunicacao

      If m_bancoDeDados.DataHoraAutomatico Then
         ' The handlers never read the event arguments, so Nothing can be passed here.
         lnkDATA_HORA_LinkClicked(sender, Nothing)
      End If

      If m_bancoDeDados.FuncionariosAutomatico Then
         lnkFUNCIONARIOS_LinkClicked(sender, Nothing)
      End If

      ' Each send above blocks until it is done or cancelled, so closing here happens only after
      ' the automatic sends.
      If m_bancoDeDados.DataHoraAutomatico Or m_bancoDeDados.FuncionariosAutomatico Then
         Close()
      End If

   End Sub

   Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click

      Close()

   End Sub

   Private Sub lnkDATA_HORA_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDATA_HORA.LinkClicked

      HabilitaLinks(False)

      Dim threadEnvio As Thread

      threadEnvio = New Thread(AddressOf EnviarDataHora)

      threadEnvio.Start()

      ' Sleeping and pumping messages keeps the form responsive, so a Cancel click can set
      ' m_cancelou and end this wait. Cancelling only stops the wait; the worker thread is not
      ' stopped here, and the next send's worker waits for it.
      While threadEnvio.IsAlive AndAlso Not m_cancelou
         Thread.Sleep(50)
         Application.DoEvents()
      End While

      If Not m_cancelou Then
         If m_retorno.Erro Then
            m_bancoDeDados.ExibirMensagem(m_retorno.Mensagem, MsgBoxStyle.Critical)
         Else
            m_bancoDeDados.ExibirMensagem(traducao.TraduzPalavra("Data e hora enviadas com sucesso", False, False), MsgBoxStyle.Information)
         End If
      End If

      HabilitaLinks(True)

      ' Clearing the flag keeps it from ending the next send's wait at once.
      m_cancelou = False

   End Sub

   Private Sub lnkFUNCIONARIOS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFUNCIONARIOS.LinkClicked

      HabilitaLinks(False)

      Dim threadEnvio As Thread

      threadEnvio = New Thread(AddressOf EnviarFuncionarios)

      threadEnvio.Start()

      While threadEnvio.IsAlive AndAlso Not m_cancelou
         Thread.Sleep(50)
         Application.DoEvents()
      End While

      If Not m_cancelou Then
         If m_retorno.Erro Then
            m_bancoDeDados.ExibirMensagem(m_retorno.Mensagem, MsgBoxStyle.Critical)
         Else
            m_bancoDeDados.ExibirMensagem(traducao.TraduzPalavra("Funcionários enviados com sucesso", False, False), MsgBoxStyle.Information)
         End If
      End If

      m_cancelou = False

      HabilitaLinks(True)

   End Sub

   Private Sub btnCANCELAR_COMU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMU.Click

      m_cancelou = True

   End Sub

   Private Sub AjustarTela()
      TraduzTela(Me, Nothing)
      CentralizarObjeto(pnlCOMUNICANDO, Me)
   End Sub

   Private Sub HabilitaLinks(ByVal Habilitar As Boolean)

      lnkDATA_HORA.Enabled = Habilitar
      lnkFUNCIONARIOS.Enabled = Habilitar
      ' The communicating panel is shown only while the links are disabled, that is, while a send
      ' is in progress.
      pnlCOMUNICANDO.Visible = Not Habilitar

   End Sub

   Private Sub EnviarDataHora()

      ' Runs on the worker thread; the UI thread reads m_retorno only after this thread ends. A
      ' cancelled send may still be running, so the lock makes this one wait for it: one send at
      ' a time uses m_comunicacao, and the last to end leaves its result in m_retorno.
      SyncLock m_comunicacao
         m_retorno = m_comunicacao.EnviarDataHora(m_dadosEquipamento)
      End SyncLock

   End Sub

   Private Sub EnviarFuncionarios()

      ' Same locking as the date and time send, so the two kinds of send never use m_comunicacao
      ' at the same time.
      SyncLock m_comunicacao
         m_retorno = m_comunicacao.EnviarFuncionarios(m_dadosEquipamento)
      End SyncLock

   End Sub

   Private Sub CarregarConfiguracoes()

      Dim caminhoArquivo As String

      Try
         caminhoArquivo = RetornaCaminhoArquivoConfigs()

         If File.Exists(caminhoArquivo) Then
            Using reader As StreamReader = New StreamReader(caminhoArquivo, System.Text.Encoding.Default)
               m_dadosEquipamento.Codigo = m_bancoDeDados.CodigoEquipamento.ToString
               ' Only the first line of the file is used as the config; the device code is set
               ' only when the file exists.
               m_dadosEquipamento.Config = reader.ReadLine
               reader.Close()
            End Using
         End If

      Catch ex As Exception
         m_bancoDeDados.ExibirMensagem("Falha ao carregar dados de configuração", MsgBoxStyle.Critical)
         ' Returning here skips RetornaConfig, so a failed read never passes a partial config on.
         Return
      End Try

      ' Also reached when the file is missing, in which case Config keeps whatever value it
      ' already had.
      m_comunicacao.RetornaConfig(m_dadosEquipamento.Config)

   End Sub

End Class
