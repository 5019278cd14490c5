using System;
using System.IO;

// Fresh program folder for a test: the shipped settings file and schema copied into a new temporary
// folder, then global.LoadParameter() creates the database there as the program does on its first start.
internal static class TestEnv
{
    public static string NewDatabase()
    {
        string src = AppDomain.CurrentDomain.BaseDirectory;
        string dir = Path.Combine(Path.GetTempPath(), "bac_test_" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
        Directory.CreateDirectory(dir);
        foreach (string f in Directory.GetFiles(src, "*.ini")) File.Copy(f, dir + Path.GetFileName(f));
        foreach (string f in Directory.GetFiles(src, "*.sql")) File.Copy(f, dir + Path.GetFileName(f));
        foreach (string f in Directory.GetFiles(src, "*.updb")) File.Copy(f, dir + Path.GetFileName(f));
        if (global.m_objDB != null) global.m_objDB.CloseDB();
        global.m_sAppPath = dir;
        if (global.LoadParameter()) throw new InvalidOperationException("LoadParameter failed in " + dir);
        global.m_iShopCode = 1;
        global.m_iTermCode = 1;
        return dir;
    }
}
