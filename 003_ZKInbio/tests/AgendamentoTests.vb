' ZKInbio run as the task scheduler runs it: date, time and employees sent without a window.
Imports System.IO

Public Class AgendamentoTests
    Implements IDisposable

    Private ReadOnly _pasta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_pasta, True)
    End Sub

    <Fact>
    Public Sub EnvioAgendado_EnviaDataHoraEFuncionariosEFecha()
        Directory.CreateDirectory(_pasta)
        For Each arquivo In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../dist/ZKInbio"), "*.*").Where(Function(a) {".exe", ".dll", ".so", ".config"}.Contains(Path.GetExtension(a)))
            File.Copy(arquivo, Path.Combine(_pasta, Path.GetFileName(arquivo)))
        Next
        ' Argument 1 selects 000001.cfg, whose backslash-separated fields include the model, the
        ' address and the port of the device file written next.
        File.WriteAllText(Path.Combine(_pasta, "000001.cfg"), "inBIO260\127.0.0.1\4370\\1\1,1,0\1,1,0\1,1,0\1,1,0")
        File.WriteAllText(Path.Combine(_pasta, "127.0.0.1-4370.txt"), "DeviceName=inBIO260")
        ' The employee number sits after 8 spaces as 000000000042 and is sent as 42.
        File.WriteAllText(Path.Combine(_pasta, "fun_sai.txt"), Space(8) & "000000000042")

        ' env with /datahora /lista sends the clock, then the employees, and exits without showing
        ' a window.
        Dim inicio As New ProcessStartInfo("mono", "ZKInbio.exe 1 env /datahora /lista") With {.WorkingDirectory = _pasta, .UseShellExecute = False}
        inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Using processo = Process.Start(inicio)
            Assert.True(processo.WaitForExit(60000))
        End Using

        ' Substring(19) drops each log line's timestamp.
        Assert.Equal({" - Data e hora enviadas com sucesso", " - Funcionários enviados com sucesso"}, File.ReadAllLines(Path.Combine(_pasta, "Log-ZKInbio.txt")).Select(Function(l) l.Substring(19)))
        Dim painel = File.ReadAllLines(Path.Combine(_pasta, "127.0.0.1-4370.txt"))
        Assert.Contains(painel, Function(l) l.StartsWith("DateTime="))
        ' The single number 42 fills Pin, CardNo and Password, with zero start and end times.
        Assert.Contains("user" & vbTab & "Pin=42" & vbTab & "CardNo=42" & vbTab & "Password=42" & vbTab & "StartTime=0" & vbTab & "EndTime=0", painel)
    End Sub

End Class
