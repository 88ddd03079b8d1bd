// reiniciaSDK.exe run as TrixZK runs it: from a folder holding some of the SDK DLLs, with
// WINDIR pointing at a folder of the test's own and the regsvr32 stand-in on PATH.
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Xunit;

namespace RegistraDLL.Tests
{
    /// <summary>
    /// xUnit makes a new instance per test, so each test gets its own temporary tree, built in the
    /// constructor and deleted whole in Dispose.
    /// </summary>
    public class ReiniciaSdkTests : IDisposable
    {
        private readonly string _raiz = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        private string Pasta => Path.Combine(_raiz, "ZKTrix");
        private string Windows => Path.Combine(_raiz, "windows");

        public ReiniciaSdkTests()
        {
            Directory.CreateDirectory(Pasta);
            Directory.CreateDirectory(Path.Combine(Windows, "system32"));
            // The executable is copied beside the DLLs because Executar runs it with this folder
            // as working directory.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "reiniciaSDK.exe"), Path.Combine(Pasta, "reiniciaSDK.exe"));
            // Both DLLs hold "novo", so a copy can be told apart from a file that was already in
            // system32.
            File.WriteAllText(Path.Combine(Pasta, "zkemkeeper.dll"), "novo");
            File.WriteAllText(Path.Combine(Pasta, "plcommpro.dll"), "novo");
        }

        public void Dispose() => Directory.Delete(_raiz, true);

        private void Executar(string argumento)
        {
            // Climbs four folders from the test output directory to reach stubs/regsvr32.
            var regsvr32 = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/regsvr32"));
            var inicio = new ProcessStartInfo("mono", "reiniciaSDK.exe " + argumento) { WorkingDirectory = Pasta, UseShellExecute = false };
            inicio.EnvironmentVariables["WINDIR"] = Windows;
            // Put first on PATH, with the Unix ':' separator, so this regsvr32 is found before any
            // other.
            inicio.EnvironmentVariables["PATH"] = regsvr32 + ":" + Environment.GetEnvironmentVariable("PATH");
            // Tells Mono to resolve paths ignoring case and treating backslashes as separators.
            inicio.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (var processo = Process.Start(inicio))
            {
                // Fails the test if the process runs longer than 30 seconds.
                Assert.True(processo.WaitForExit(30000));
                Assert.Equal(0, processo.ExitCode);
            }
        }

        [Fact]
        public void CopiaAsDllsPresentesParaSystem32ERegistraDeNovo()
        {
            var system32 = Path.Combine(Windows, "system32");
            // This older "antigo" copy must be overwritten and unregistered before the new one is
            // registered.
            File.WriteAllText(Path.Combine(system32, "zkemkeeper.dll"), "antigo");

            Executar("s");

            // The ordinal sort gives a fixed order, and plcommpro.dll is copied without getting a
            // .registro log.
            Assert.Equal(new[] { "plcommpro.dll", "zkemkeeper.dll", "zkemkeeper.dll.registro" },
                         Directory.GetFiles(system32).Select(Path.GetFileName).OrderBy(n => n, StringComparer.Ordinal));
            Assert.Equal("novo", File.ReadAllText(Path.Combine(system32, "zkemkeeper.dll")));
            Assert.Equal(new[] { "desregistrado", "registrado" }, File.ReadAllLines(Path.Combine(system32, "zkemkeeper.dll.registro")));
        }

        [Fact]
        public void PrefereSysWow64QuandoExiste()
        {
            Directory.CreateDirectory(Path.Combine(Windows, "SysWOW64"));

            // Uppercase "S" here, lowercase in the other test.
            Executar("S");

            // With SysWOW64 present nothing lands in system32, and with no earlier DLL there the
            // log has no unregistration line.
            Assert.Empty(Directory.GetFiles(Path.Combine(Windows, "system32")));
            Assert.Equal(new[] { "registrado" }, File.ReadAllLines(Path.Combine(Windows, "SysWOW64", "zkemkeeper.dll.registro")));
        }
    }
}
