/*
 * Exercises the CButton control, LzhManager.fnExtract, and two forms that load their resources
 * when they open. Field reads private form fields, Click raises a left mouse click through
 * reflection, and Draw renders a control to a bitmap. Comparing two bitmaps pixel by pixel shows
 * whether a text change was actually painted. The archive and form tests work inside fresh
 * temporary folders.
 */
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using CButtonLib;
using Xunit;
using static TestEnv;

// The stand-ins for outside libraries (CButton, LzhManager) and the forms that read their own resources.
public class StubsTests
{
    static object Field(object o, string name)
    {
        // A name the type does not declare makes GetField return null, which then throws a
        // NullReferenceException.
        return o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(o);
    }

    static void Click(Control c)
    {
        typeof(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic | BindingFlags.Instance)
            .Invoke(c, new object[] { new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0) });
    }

    static Bitmap Draw(Control c)
    {
        Bitmap b = new Bitmap(c.Width, c.Height);
        c.DrawToBitmap(b, new Rectangle(0, 0, c.Width, c.Height));
        return b;
    }

    [Fact]
    public void CButton_ShowsText1_AndRaisesClickButtonArea()
    {
        using (Form f = new Form())
        {
            // Solid white fill and no border, so any pixel that changes is caused by the text.
            CButton btn = new CButton { Size = new Size(80, 40), ColorFillSolid = Color.White, BorderWidth = 0 };
            object sender = null;
            btn.ClickButtonArea += (s, e) => sender = s;
            f.Controls.Add(btn);
            f.Show();
            Bitmap blank = Draw(btn);
            btn.Text1 = "ABC";
            btn.Text1_ForeColor = Color.Black;
            Bitmap shown = Draw(btn);
            // Counts the pixels that differ between the blank and the texted button; any count
            // above zero means Text1 was drawn.
            int diff = 0;
            for (int x = 0; x < btn.Width; x++)
                for (int y = 0; y < btn.Height; y++)
                    if (blank.GetPixel(x, y) != shown.GetPixel(x, y)) diff++;
            Assert.True(diff > 0);
            Click(btn);
            // The click reaches ClickButtonArea, with the button itself as sender.
            Assert.Same(btn, sender);
        }
    }

    [Fact]
    public void FnExtract_ExtractsArchive_OverAnOldFile()
    {
        // The folder ends in a forward slash, while the target path below mixes in a trailing
        // backslash.
        string dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) + "/";
        // frmMain passes the folder with a Windows separator at the end and leaves an old extraction there
        string tmp = dir + "~temp_OLD_DB\\";
        Directory.CreateDirectory(dir + "~temp_OLD_DB");
        File.WriteAllText(dir + "~temp_OLD_DB/BeautyDB_S.mdb", "old");
        // The archive holds new contents under the same file name as the old file.
        File.WriteAllBytes(dir + "old.lzh", Lzh("BeautyDB_S.mdb", Encoding.ASCII.GetBytes("new data")));

        LzhManager.fnExtract(dir + "old.lzh", tmp);

        // Extraction replaced the old file's contents.
        Assert.Equal("new data", File.ReadAllText(dir + "~temp_OLD_DB/BeautyDB_S.mdb"));
    }

    [Fact]
    public void LicenceForm_OpensWithItsResources_AndShowsNoStoredState()
    {
        TestEnv.NewDatabase();
        using (frmライセンス認証 f = new frmライセンス認証())
        {
            f.Show();
            // A fresh database holds no licence record, so the status label shows the no-record
            // text.
            Assert.Equal("0 : 記録なし", ((Label)Field(f, "label_状態")).Text);
        }
    }

    [Fact]
    public void BackupForm_OpensWithItsResources_AndListsTheBackups()
    {
        string dir = TestEnv.NewDatabase() + "BAK/";
        Directory.CreateDirectory(dir);
        // Exactly one backup file is created, so the list should show one item.
        File.WriteAllText(dir + "a.mdb", "");
        global.m_sBACKUP_DIR = dir;
        using (Beauty_Agent_Cloud.frmバックアップ管理 f = new Beauty_Agent_Cloud.frmバックアップ管理())
        {
            f.Show();
            ListView list = (ListView)Field(f, "listView_Item");
            // the list button's handler ends in global.Show_MSG (a dialog), so the test stops at the load
            Assert.Equal(1, list.Items.Count);
        }
    }
}
