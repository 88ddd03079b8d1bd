' TrixZK's start-up as its user runs it, from a copy of dist/ laid out in a folder of the test's own.
Imports System.IO

Public Class InicializacaoTests
    Implements IDisposable

    Private ReadOnly _raiz As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub Dispose() Implements IDisposable.Dispose
        Mono.Unix.Native.Syscall.unlink(Path.Combine(_raiz, "ZKTrix\"))
        Directory.Delete(_raiz, True)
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
        Call New Mono.Unix.UnixFileInfo(Path.Combine(_raiz, "ZKTrix")).CreateSymbolicLink(Path.Combine(_raiz, "ZKTrix\"))

        Dim inicio As New ProcessStartInfo("mono", "TrixZK.exe 1 config") With {.WorkingDirectory = Path.Combine(_raiz, "TrixZK"), .UseShellExecute = False}
        inicio.EnvironmentVariables("ZKEMKEEPER_VERSAO") = "6.0.0.1"
        inicio.EnvironmentVariables("WINDIR") = Path.Combine(_raiz, "windows")
        inicio.EnvironmentVariables("PATH") = Path.GetFullPath(Path.Combine(dist, "../stubs/regsvr32")) & ":" & Environment.GetEnvironmentVariable("PATH")
        inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Using processo = Process.Start(inicio)
            Assert.True(processo.WaitForExit(30000))
        End Using

        Dim registro = Path.Combine(_raiz, "windows/system32/zkemkeeper.dll.registro")
        Dim limite = Now.AddSeconds(30)
        While Not (File.Exists(registro) AndAlso File.ReadAllText(registro).Contains("registrado")) AndAlso Now < limite
            Threading.Thread.Sleep(200)
        End While
        Assert.Equal({"registrado"}, File.ReadAllLines(registro))
    End Sub

End Class
