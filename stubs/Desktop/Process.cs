// Stands in for the Windows shell's "open with the associated program" of Process.Start(file): Mono 6.8
// does not reach the desktop's handler, so this hands the file to xdg-open. The VB compiler binds this
// class, in the program's own namespace, before System.Diagnostics.Process.
namespace T1DocWriter
{
    public static class Process
    {
        // The program joins its paths with backslashes; an outside program needs them as slashes.
        public static System.Diagnostics.Process Start(string fileName)
        {
            var handler = new System.Diagnostics.ProcessStartInfo("xdg-open") { UseShellExecute = false };
            handler.Arguments = "\"" + fileName.Replace('\\', '/') + "\"";
            return System.Diagnostics.Process.Start(handler);
        }
    }
}
