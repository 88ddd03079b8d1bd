using Microsoft.VisualBasic.ApplicationServices;

namespace RegistraDLL.My
{
    // The program's own view of the process, as Visual Basic's My.Application gives it.
    internal static class MyProject
    {
        internal static readonly ConsoleApplicationBase Application = new ConsoleApplicationBase();
    }
}
