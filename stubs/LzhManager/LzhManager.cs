// Replaces the LzhManager LZH archive library: fnExtract hands the archive to the lha command (Debian's lhasa).
using System.Diagnostics;
using System.IO;

public static class LzhManager
{
    // Extracts every file of the archive into the folder (overwriting); returns lha's exit code (0 = success).
    public static int fnExtract(string sArchive, string sFolder)
    {
        string sDir = sFolder.Replace('\\', Path.DirectorySeparatorChar);
        ProcessStartInfo psi = new ProcessStartInfo("lha", "-xfqw=\"" + sDir + "\" \"" + sArchive.Replace('\\', Path.DirectorySeparatorChar) + "\"");
        psi.UseShellExecute = false;
        psi.RedirectStandardInput = true;
        using (Process p = Process.Start(psi))
        {
            p.StandardInput.Close();
            p.WaitForExit();
            return p.ExitCode;
        }
    }
}
