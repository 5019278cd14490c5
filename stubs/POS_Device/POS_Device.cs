// Stand-in for the receipt printer and cash drawer device programs (settings PrinterApp / DrawerApp).
// Watches the Device folder beside it: answers ###_PRINT.DAT with OK.DAT holding the text that it printed,
// which the register stores as the journal (ERROR.DAT if unreadable), and keeps that text in
// Device\receipts\, answers ###_DRAWER_OPEN.DAT with OK_DRAWER.DAT, and ends when no Beauty_Agent_Cloud
// process remains (under Mono, where other processes are named mono-sgen: when the process that started
// it has ended).
using System;
using System.IO;
using System.Text;

static class POS_Device
{
    static void Main()
    {
        string sDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Device");
        Directory.CreateDirectory(Path.Combine(sDir, "receipts"));
        Encoding enc = Encoding.GetEncoding("Shift_JIS");
        int iParent = 0;
        try { string s = File.ReadAllText("/proc/self/stat"); iParent = int.Parse(s.Substring(s.LastIndexOf(')') + 2).Split(' ')[1]); } catch { }
        for (int i = 0; ; i++)
        {
            string sPrint = Path.Combine(sDir, "###_PRINT.DAT");
            if (File.Exists(sPrint))
            {
                string sReply = "OK.DAT", sText = "";
                try
                {
                    sText = File.ReadAllText(sPrint, enc);
                    File.WriteAllText(Path.Combine(sDir, "receipts", DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") + ".txt"), sText, Encoding.UTF8);
                }
                catch (Exception e) { sReply = "ERROR.DAT"; sText = e.Message; }
                try { File.Delete(sPrint); } catch { }
                File.WriteAllText(Path.Combine(sDir, "reply.$$$"), sText, enc);      // whole before the register sees it
                File.Delete(Path.Combine(sDir, sReply));
                File.Move(Path.Combine(sDir, "reply.$$$"), Path.Combine(sDir, sReply));
            }
            string sDrawer = Path.Combine(sDir, "###_DRAWER_OPEN.DAT");
            if (File.Exists(sDrawer))
            {
                try { File.Delete(sDrawer); } catch { }
                File.WriteAllText(Path.Combine(sDir, "OK_DRAWER.DAT"), "", enc);
            }
            if (i % 5 == 0 && System.Diagnostics.Process.GetProcessesByName("Beauty_Agent_Cloud").Length == 0
                && !(iParent > 1 && Directory.Exists("/proc/" + iParent))) return;
            System.Threading.Thread.Sleep(200);
        }
    }
}
