// Replaces the CButtonLib button control (CButton and its helper types), with only the members the forms use.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace CButtonLib
{
    public class CButton : Control
    {
        public delegate void ClickButtonAreaEventHandler(object Sender, MouseEventArgs e);
        public event ClickButtonAreaEventHandler ClickButtonArea;

        public enum eFillType { Solid, Gradient, Linear, LinearReversed }
        public enum eShape { Rectangle }

        public CButton()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint
                | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
        }

        // the members the forms change at run time repaint the button
        Color m_BorderColor = Color.Black;
        int m_BorderWidth = 1;
        cBlendItems m_ColorFillBlend = new cBlendItems();
        string m_Text1 = "", m_Text2 = "";

        public Color BorderColor { get { return m_BorderColor; } set { m_BorderColor = value; Invalidate(); } }
        public int BorderWidth { get { return m_BorderWidth; } set { m_BorderWidth = value; Invalidate(); } }
        public cBlendItems ColorFillBlend { get { return m_ColorFillBlend; } set { m_ColorFillBlend = value; Invalidate(); } }
        public string Text1 { get { return m_Text1; } set { m_Text1 = value ?? ""; Invalidate(); } }
        public string Text2 { get { return m_Text2; } set { m_Text2 = value ?? ""; Invalidate(); } }

        public Color ColorFillSolid { get; set; } = Color.White;
        public eFillType FillType { get; set; }
        public Image Image { get; set; }
        public LinearGradientMode FillTypeLinear { get; set; } = LinearGradientMode.Vertical;
        public eShape Shape { get; set; }
        /// <summary>
        /// Corners is stored but never read here: OnPaint draws square corners and a square border,
        /// whereas CButtonLib rounds each corner by the radius given.
        /// </summary>
        public CornersProperty Corners { get; } = new CornersProperty();
        public cFocalPoints FocalPoints { get; } = new cFocalPoints();
        public DesignerRectTracker CenterPtTracker { get; set; } = new DesignerRectTracker();
        public DesignerRectTracker FocusPtTracker { get; set; } = new DesignerRectTracker();
        public ContentAlignment ImageAlign { get; set; } = ContentAlignment.MiddleCenter;
        public int ImageIndex { get; set; }
        public Size ImageSize { get; set; } = new Size(16, 16);
        public Image SideImage { get; set; }
        public Size SideImageSize { get; set; } = new Size(48, 48);
        public ContentAlignment TextAlign { get; set; } = ContentAlignment.MiddleCenter;
        public TextImageRelation TextImageRelation { get; set; } = TextImageRelation.Overlay;
        public Padding TextMargin { get; set; } = new Padding(2);
        public Color TextShadow { get; set; } = Color.White;
        public bool TextShadowShow { get; set; } = true;
        public bool UseMnemonic { get; set; } = true;
        public Font Text1_Font { get; set; } = Control.DefaultFont;
        public Font Text2_Font { get; set; } = Control.DefaultFont;
        public Font Text3_Font { get; set; } = Control.DefaultFont;
        public Font Text4_Font { get; set; } = Control.DefaultFont;
        public Color Text1_ForeColor { get; set; } = Color.Black;
        public Color Text2_ForeColor { get; set; } = Color.Black;
        public Color Text3_ForeColor { get; set; } = Color.Black;
        public Color Text4_ForeColor { get; set; } = Color.Black;

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Button == MouseButtons.Left && ClickButtonArea != null) ClickButtonArea(this, e);
        }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            Graphics g = e.Graphics;
            Rectangle r = ClientRectangle;
            if (r.Width <= 0 || r.Height <= 0) return;
            Color[] c = m_ColorFillBlend == null ? null : m_ColorFillBlend.iColor;
            if (FillType == eFillType.Solid || c == null || c.Length < 2)
            {
                using (Brush b = new SolidBrush(ColorFillSolid)) g.FillRectangle(b, r);
            }
            else
            {
                if (FillType == eFillType.LinearReversed) { c = (Color[])c.Clone(); Array.Reverse(c); }
                // Gradient is drawn here with the same linear brush as Linear, and FocalPoints is
                // ignored, whereas CButtonLib draws Gradient as a path gradient around its centre
                // and focus points.
                using (LinearGradientBrush b = new LinearGradientBrush(r, c[0], c[c.Length - 1], FillTypeLinear))
                {
                    float[] p = m_ColorFillBlend.iPoint;
                    if (p != null && p.Length == c.Length) b.InterpolationColors = new ColorBlend { Colors = c, Positions = p };
                    g.FillRectangle(b, r);
                }
            }

            Rectangle t = new Rectangle(r.X + TextMargin.Left, r.Y + TextMargin.Top,
                r.Width - TextMargin.Horizontal, r.Height - TextMargin.Vertical);
            if (Image != null)
            {
                Size s = ImageSize.IsEmpty ? Image.Size : ImageSize;
                ContentAlignment a = TextImageRelation == TextImageRelation.ImageBeforeText ? ContentAlignment.MiddleLeft : ImageAlign;
                Rectangle ir = Align(t, s, a);
                g.DrawImage(Image, ir);
                if (TextImageRelation == TextImageRelation.ImageBeforeText) { t.Width -= ir.Right - t.X; t.X = ir.Right; }
            }

            Color fore = Enabled ? ForeColor : SystemColors.GrayText;
            if (TextShadowShow) DrawText(g, Text, Font, TextShadow, new Rectangle(t.X + 1, t.Y + 1, t.Width, t.Height), TextAlign);
            DrawText(g, Text, Font, fore, t, TextAlign);
            DrawText(g, m_Text1, Text1_Font, Enabled ? Text1_ForeColor : fore, t, ContentAlignment.TopLeft);
            DrawText(g, m_Text2, Text2_Font, Enabled ? Text2_ForeColor : fore, t, ContentAlignment.BottomRight);

            if (m_BorderWidth > 0)
            {
                using (Pen p = new Pen(m_BorderColor, m_BorderWidth) { Alignment = PenAlignment.Inset })
                    g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1);
            }
        }

        static Rectangle Align(Rectangle t, Size s, ContentAlignment a)
        {
            int x = t.X, y = t.Y;
            if ((a & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0) x += (t.Width - s.Width) / 2;
            if ((a & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0) x += t.Width - s.Width;
            if ((a & (ContentAlignment.MiddleLeft | ContentAlignment.MiddleCenter | ContentAlignment.MiddleRight)) != 0) y += (t.Height - s.Height) / 2;
            if ((a & (ContentAlignment.BottomLeft | ContentAlignment.BottomCenter | ContentAlignment.BottomRight)) != 0) y += t.Height - s.Height;
            return new Rectangle(new Point(x, y), s);
        }

        void DrawText(Graphics g, string s, Font f, Color c, Rectangle t, ContentAlignment a)
        {
            if (string.IsNullOrEmpty(s)) return;
            using (StringFormat sf = new StringFormat())
            using (Brush b = new SolidBrush(c))
            {
                // ContentAlignment is one bit of 0x777: the bit's column is near/center/far, its nibble the line
                int i = (int)Math.Round(Math.Log((int)a, 2));
                sf.Alignment = (StringAlignment)(i % 4);
                sf.LineAlignment = (StringAlignment)(i / 4);
                sf.HotkeyPrefix = UseMnemonic ? System.Drawing.Text.HotkeyPrefix.Show : System.Drawing.Text.HotkeyPrefix.None;
                g.DrawString(s, f ?? Font, b, t, sf);
            }
        }
    }

    public class DesignerRectTracker
    {
        public bool IsActive { get; set; }
        public RectangleF TrackerRectangle { get; set; }
    }

    public class cBlendItems
    {
        public Color[] iColor { get; set; } = new Color[0];
        public float[] iPoint { get; set; } = new float[0];
    }

    public class CornersProperty
    {
        public short All { get; set; }
        public short UpperLeft { get; set; }
        public short UpperRight { get; set; }
        public short LowerLeft { get; set; }
        public short LowerRight { get; set; }
    }

    public class cFocalPoints
    {
        public float CenterPtX { get; set; }
        public float CenterPtY { get; set; }
        public float FocusPtX { get; set; }
        public float FocusPtY { get; set; }
    }
}
