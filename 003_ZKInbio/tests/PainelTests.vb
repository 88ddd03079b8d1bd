' ZKInbio's jobs with the access panel, through BancoDeDados, Comunicacao and the forms as the
' program joins them, against the plcommpro stand-in's panel file.
Imports System.IO

Public Class PainelTests
    Implements IDisposable

    Private ReadOnly _ambiente As New Ambiente("ZKInbio")
    Private Const PAINEL As String = "127.0.0.1-4370.txt"
    Private ReadOnly _comunicacao As New Comunicacao
    Private ReadOnly _dados As New Comunicacao.DadosEquipamento With {.Codigo = "1", .Config = "\127.0.0.1\4370\\0\1,1,0\1,1,0\1,1,0\1,1,0"}

    Public Sub New()
        BancoDeDados.RetornarSessao.CaminhoAplicacao = _ambiente.Pasta
        BancoDeDados.RetornarSessao.CodigoEquipamento = 1
        modPRINCIPAL.caminhoAplicacao = _ambiente.Pasta
        File.WriteAllLines(PAINEL, {"DeviceName=inBIO260", "LockCount=2", "Door1SensorType=2", "Door1VerifyType=6", "Door1Drivertime=5",
                                    "Door2SensorType=1", "Door2VerifyType=1", "Door2Drivertime=3", "SerialNumber=DGD9190019050335134",
                                    "ReaderCount=4", "AuxInCount=2", "AuxOutCount=2"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _ambiente.Dispose()
    End Sub

    Private Shared Function Estado() As String()
        Return File.ReadAllLines(PAINEL)
    End Function

    <Fact>
    Public Sub RecebeConfiguracoes_TrazModeloPortasEVerificacao()
        Assert.False(_comunicacao.RecebeConfiguracoes(_dados).Erro)

        Assert.Equal("inBIO260\127.0.0.1\4370\\2\2,6,5\1,1,3\1,1,0\1,1,0", _dados.Config)
    End Sub

End Class
