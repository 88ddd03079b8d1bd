/*
 * Copies a fixed set of DLLs from the program's folder into the Windows system folder and
 * registers one of them with regsvr32. Any existing copy is unregistered first, and a completion
 * message follows unless silent mode is requested.
 */
using Microsoft.VisualBasic;
using RegistraDLL.My;
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using System.Windows.Forms;

namespace RegistraDLL
{
    internal static class Modulo
    {
        [STAThread]
        public static void Main()
        {
            string pastaWindows = Environment.GetEnvironmentVariable("WINDIR") + @"\";

            // On 64-bit Windows the SysWOW64 folder exists and holds the 32-bit libraries, so it
            // is chosen over system32.
            var pastaSistema = pastaWindows + (Directory.Exists(pastaWindows + @"SysWOW64\") ? @"SysWOW64\" : @"system32\");
            var pastaAplicacao = Application.StartupPath + @"\";

            if (File.Exists(pastaSistema + "zkemkeeper.dll"))
            {
                // Unregisters the existing copy before it is overwritten. Shell without waiting
                // returns at once, hence the one-second pause that follows.
                Interaction.Shell("regsvr32 /u /s \"" + pastaSistema + "zkemkeeper.dll\"", AppWinStyle.MinimizedFocus);
            }
            Thread.Sleep(1000);
            // Names missing from the application folder are skipped, and copies already in the
            // system folder are overwritten.
            foreach (string dll in new List<string> { "commpro.dll", "comms.dll", "plcommpro.dll", "plcomms.dll", "plrscagent.dll", "plrscomm.dll", "pltcpcomm.dll", "plusbcomm.dll",
                                                      "rscagent.dll", "rscomm.dll", "tcpcomm.dll", "usbcomm.dll", "usbstd.dll", "zkemsdk.dll", "zkemkeeper.dll" })
            {
                if (File.Exists(pastaAplicacao + dll))
                {
                    File.Copy(pastaAplicacao + dll, pastaSistema + dll, true);
                }
            }
            Thread.Sleep(1000);
            // Waits for the registration to end before the message below.
            Interaction.Shell("regsvr32 /s \"" + pastaSistema + "zkemkeeper.dll\"", AppWinStyle.MinimizedFocus, true);
            // A first argument of S in either case, such as "s", suppresses the message, while
            // running with no arguments shows it.
            if (MyProject.Application.CommandLineArgs.Count <= 0 || MyProject.Application.CommandLineArgs[0].ToUpper() != "S")
            {
                Interaction.MsgBox("Instalação concluída com êxito", MsgBoxStyle.Information);
            }
        }
    }
}
