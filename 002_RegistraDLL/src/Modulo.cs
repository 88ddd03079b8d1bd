using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using RegistraDLL.My;
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using System.Windows.Forms;

namespace RegistraDLL
{
    [StandardModule]
    internal sealed class Modulo
    {
        [STAThread]
        public static void Main()
        {
            string str = Environment.GetEnvironmentVariable("WINDIR") + @"\";

            // On 64-bit Windows, SysWOW64 holds the 32-bit system DLLs, so it is preferred
            // whenever it exists; otherwise system32 is used.
            var target = str + (Directory.Exists(str + @"SysWOW64\") ? @"SysWOW64\" : @"system32\");
            var target2 = Application.StartupPath + @"\";

            if (File.Exists(target + @"zkemkeeper.dll"))
            {
                // Unregisters the existing copy before it is overwritten. Shell with wait=false
                // returns at once, hence the one-second pause that follows.
                Interaction.Shell("regsvr32 /u /s \"" + target + "zkemkeeper.dll\"", AppWinStyle.MinimizedFocus, false, -1);
            }
            Thread.Sleep(0x3e8);
            foreach (string str2 in new List<string> { "commpro.dll", "comms.dll", "plcommpro.dll", "plcomms.dll", "plrscagent.dll", "plrscomm.dll", "pltcpcomm.dll", "plusbcomm.dll",
                                                       "rscagent.dll", "rscomm.dll", "tcpcomm.dll", "usbcomm.dll", "usbstd.dll", "zkemsdk.dll", "zkemkeeper.dll" })
            {
                if (File.Exists(target2 + str2))
                {
                    // Only DLLs present beside the executable are copied; missing ones are
                    // skipped, and existing copies are overwritten.
                    File.Copy(target2 + str2, target + str2, true);
                }
            }
            Thread.Sleep(0x3e8);
            // Waits for the registration to end before the message below.
            Interaction.Shell("regsvr32 /s \"" + target + "zkemkeeper.dll\"", AppWinStyle.MinimizedFocus, true, -1);
            // A first argument of "S" in any case suppresses the success message; other arguments
            // still show it.
            if (MyProject.Application.CommandLineArgs.Count <= 0 || Operators.CompareString(MyProject.Application.CommandLineArgs[0].ToUpper(), "S", false) != 0)
            {
                Interaction.MsgBox("Instalação concluída com êxito", MsgBoxStyle.Information, null);
            }
        }
    }
}
