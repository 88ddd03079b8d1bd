' TrixZK's start-up as its user runs it, from a copy of dist/ laid out in a folder of the test's own.
Imports System.IO

Public Class InicializacaoTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary root, which Dispose deletes recursively.
    ''' </summary>
    Private ReadOnly _raiz As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The last test creates a link named with a trailing backslash beside ZKTrix. It is
        ' unlinked before the recursive delete of the root.
        If Directory.Exists(Path.Combine(_raiz, "ZKTrix")) Then Mono.Unix.Native.Syscall.unlink(Path.Combine(_raiz, "ZKTrix\"))
        Directory.Delete(_raiz, True)
    End Sub

    ' Runs TrixZK.exe from a copy of dist/TrixZK in the test's folder, as the task scheduler does.
    Private Function Executar(argumentos As String, ParamArray arquivos() As String) As String
        Dim pasta = Path.Combine(_raiz, "TrixZK")
        Directory.CreateDirectory(pasta)
        ' dist is reached four levels above the test binaries. Only .exe, .dll, .so and .config
        ' files are copied.
        For Each arquivo In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../dist/TrixZK"), "*.*").Where(Function(a) {".exe", ".dll", ".so", ".config"}.Contains(Path.GetExtension(a)))
            File.Copy(arquivo, Path.Combine(pasta, Path.GetFileName(arquivo)))
        Next
        ' arquivos holds pairs: a file name at each even index, with its content right after it.
        For i = 0 To arquivos.Length - 1 Step 2
            File.WriteAllText(Path.Combine(pasta, arquivos(i)), arquivos(i + 1))
        Next
        ' Environment variables can be set only with UseShellExecute False. MONO_IOMAP=all lets
        ' Mono resolve the Windows-style paths the program uses.
        Dim inicio As New ProcessStartInfo("mono", "TrixZK.exe " & argumentos) With {.WorkingDirectory = pasta, .UseShellExecute = False}
        inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Using processo = Process.Start(inicio)
            ' A run that does not end within 60 seconds fails the test.
            Assert.True(processo.WaitForExit(60000))
        End Using
        Return pasta
    End Function

    <Fact>
    Public Sub TarefasAgendadas_EnviamColetamERegistramNoLog()
        ' Argument 1 selects 00001.cfg, whose address and port name the device file. env with
        ' /datahora /lista sends the clock and then the employees.
        Dim pasta = Executar("1 env /datahora /lista", "00001.cfg", "endereco_ip=127.0.0.1" & vbLf & "porta=4370", "127.0.0.1-4370.txt", "Status8=100" & vbLf & "log=7" & vbTab & "1" & vbTab & "0" & vbTab & "2024-03-05 08:01:02" & vbTab & "0",
                             "fun_sai.txt", "123".PadLeft(20, "0"c) & Space(4) & "Ana".PadRight(50) & "00000000001" & Space(51))
        ' A second run in the same folder collects the records; the log assert below checks the
        ' outcome instead of the exit.
        Process.Start(New ProcessStartInfo("mono", "TrixZK.exe 1 rec /coleta") With {.WorkingDirectory = pasta, .UseShellExecute = False}).WaitForExit(60000)

        Assert.Equal({" - Data e hora enviada com êxito", " - Funcionários enviados com êxito", " - Coleta concluída com êxito"},
                     File.ReadAllLines(Path.Combine(pasta, "Log-TrixZK.txt")).Select(Function(l) l.Substring(19)))
        Assert.Contains(File.ReadAllLines(Path.Combine(pasta, "127.0.0.1-4370.txt")), Function(l) l.StartsWith("user=123" & vbTab & "Ana"))
        Assert.Equal({"05/03/2024 08:01:02 E 00000000000000000007 01 L "}, File.ReadAllLines(Path.Combine(pasta, "registros.txt")))
    End Sub

    <Fact>
    Public Sub TarefaAgendadaComArquivosUsb_NaoESuportada()
        ' With tipo_comunicacao=2, the scheduled collection only logs that the task is
        ' unsupported.
        Dim pasta = Executar("1 rec /coleta", "00001.cfg", "tipo_comunicacao=2")

        Assert.EndsWith(" - Esta tarefa não é suportada por este tipo de comunicação", File.ReadAllText(Path.Combine(pasta, "Log-TrixZK.txt")).TrimEnd())
    End Sub

    <Fact>
    Public Sub OutraVersaoDoSdk_IniciaReiniciaSdkQueReinstalaEFecha()
        Dim dist = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../dist"))
        For Each pasta In {"TrixZK", "ZKTrix", "windows/system32"}
            Directory.CreateDirectory(Path.Combine(_raiz, pasta))
        Next
        For Each arquivo In {"TrixZK/TrixZK.exe", "TrixZK/zkemkeeper.dll", "TrixZK/Secullum.dll", "ZKTrix/reiniciaSDK.exe", "ZKTrix/zkemkeeper.dll"}
            File.Copy(Path.Combine(dist, arquivo), Path.Combine(_raiz, arquivo))
        Next
        ' Creates a link named "ZKTrix\" that points at ZKTrix, so a path written with a trailing
        ' backslash resolves on Unix.
        Call New Mono.Unix.UnixFileInfo(Path.Combine(_raiz, "ZKTrix")).CreateSymbolicLink(Path.Combine(_raiz, "ZKTrix\"))

        Dim inicio As New ProcessStartInfo("mono", "TrixZK.exe 1 config") With {.WorkingDirectory = Path.Combine(_raiz, "TrixZK"), .UseShellExecute = False}
        ' The SDK version differs from the one the program expects. WINDIR moves system32 into the
        ' test root, and PATH puts the regsvr32 stub folder first.
        inicio.EnvironmentVariables("ZKEMKEEPER_VERSAO") = "6.0.0.1"
        inicio.EnvironmentVariables("WINDIR") = Path.Combine(_raiz, "windows")
        inicio.EnvironmentVariables("PATH") = Path.GetFullPath(Path.Combine(dist, "../stubs/regsvr32")) & ":" & Environment.GetEnvironmentVariable("PATH")
        inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Using processo = Process.Start(inicio)
            Assert.True(processo.WaitForExit(30000))
        End Using

        Dim registro = Path.Combine(_raiz, "windows/system32/zkemkeeper.dll.registro")
        Dim limite = Now.AddSeconds(30)
        ' The registration file may appear after TrixZK has exited, so the test polls every 200 ms
        ' for up to 30 seconds until it says "registrado".
        While Not (File.Exists(registro) AndAlso File.ReadAllText(registro).Contains("registrado")) AndAlso Now < limite
            Threading.Thread.Sleep(200)
        End While
        Assert.Equal({"registrado"}, File.ReadAllLines(registro))
    End Sub

End Class
