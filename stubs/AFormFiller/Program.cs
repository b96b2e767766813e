// Stand-in for the main program AFormFiller.exe, a WPF program that does not run here. It only
// records how it was started: the arguments, as one line, appended to AFormFiller.log in its
// working folder. The watchdog's runs and tests start this in its place.
using System.IO;

internal static class Program
{
    private static void Main(string[] args)
    {
        File.AppendAllText("AFormFiller.log", string.Join(" ", args) + "\n");
    }
}
