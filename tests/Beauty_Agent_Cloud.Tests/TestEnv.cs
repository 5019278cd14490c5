using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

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

    // The program folder's Device folder, for the printer and drawer classes: both keep the folder of
    // their first call, so they are pointed at this test's folder again.
    public static void DeviceFolder()
    {
        Directory.CreateDirectory(global.GetAppPath() + "Device");
        clsPosPrint.m_strPath = "";
        typeof(clsPosDrawer).GetField("m_strPath", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, "");
    }

    // Program.Main, as the program starts
    public static void StartProgram()
    {
        typeof(mdi基本).Assembly.GetType("Program").GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null);
    }

    // A form's control by the name of its (private) field.
    public static T Ctl<T>(Form f, string name) where T : Control
    {
        return (T)f.GetType().GetField(name, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f);
    }

    public static Control Ctl(Form f, string name)
    {
        return Ctl<Control>(f, name);
    }

    // Left clicks on the named controls in turn (a CButton raises ClickButtonArea).
    public static void Click(Form f, params string[] names)
    {
        foreach (string name in names)
        {
            typeof(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(Ctl(f, name), new object[] { new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0) });
        }
    }

    // Answers はい / OK to every message box that the handlers pop, counting them in `shown` if given.
    public static Timer AnswerYes(List<Form> shown = null)
    {
        Timer t = new Timer { Interval = 100 };
        t.Tick += delegate
        {
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
            {
                if (!f.Modal) continue;
                if (shown != null && !shown.Contains(f)) shown.Add(f);
                f.DialogResult = DialogResult.Yes;
            }
        };
        t.Start();
        return t;
    }

    public static string One(string sql)
    {
        string[,] g = new string[1, 1];
        global.m_objDB.SQL_Select(sql, g);
        return g[0, 0];
    }

    // A one-file LZH archive with a level-0 header and the stored (-lh0-) method.
    public static byte[] Lzh(string name, byte[] data)
    {
        int crc = 0;
        foreach (byte d in data)
        {
            crc ^= d;
            for (int i = 0; i < 8; i++) crc = (crc & 1) != 0 ? (crc >> 1) ^ 0xA001 : crc >> 1;
        }
        MemoryStream body = new MemoryStream();
        BinaryWriter w = new BinaryWriter(body);
        w.Write(Encoding.ASCII.GetBytes("-lh0-"));
        w.Write(data.Length); w.Write(data.Length); w.Write(0); w.Write((byte)0x20); w.Write((byte)0);
        w.Write((byte)name.Length); w.Write(Encoding.ASCII.GetBytes(name)); w.Write((ushort)crc);
        byte[] h = body.ToArray();
        int sum = 0;
        foreach (byte b in h) sum += b;
        MemoryStream all = new MemoryStream();
        all.WriteByte((byte)h.Length); all.WriteByte((byte)sum);
        all.Write(h, 0, h.Length); all.Write(data, 0, data.Length); all.WriteByte(0);
        return all.ToArray();
    }
}
