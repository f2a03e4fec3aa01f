// Stand-in for the vision library's image view (a renderer, so kept plain): paints the image at
// the display's magnification, offset by the scroll bars, then the active overlays.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using FVIL.Data;
using FVIL.GDI;

namespace FVIL.Forms
{
    public class CFviImageView : Control
    {
        private CFviDisplay m_display = new CFviDisplay();
        private Point m_mouse = new Point(-1, -1);

        public CFviImage Image { get; set; }
        public HScrollBar ScrollBarH { get; } = new HScrollBar { Dock = DockStyle.Bottom, Maximum = 0, LargeChange = 1 };
        public VScrollBar ScrollBarV { get; } = new VScrollBar { Dock = DockStyle.Right, Maximum = 0, LargeChange = 1 };

        /// <summary>Given null, the view keeps the display it has.</summary>
        public CFviDisplay Display
        {
            get { return m_display; }
            set { if (value != null) m_display = value; }
        }

        public CFviImageView()
        {
            DoubleBuffered = true;
            BackColor = Color.DimGray;
            Controls.Add(ScrollBarH);
            Controls.Add(ScrollBarV);
            ScrollBarH.ValueChanged += (s, e) => Invalidate();
            ScrollBarV.ValueChanged += (s, e) => Invalidate();
        }

        /// <summary>The area the image is shown in: the view inside its scroll bars.</summary>
        private Size Area
        {
            get { return new Size(Width - ScrollBarV.Width, Height - ScrollBarH.Height); }
        }

        /// <summary>Sets the magnification at which the whole image fits the view.</summary>
        public void FitImageSize()
        {
            if (Image != null && Image.HorzSize > 0)
                Display.Magnification = Math.Min((double)Area.Width / Image.HorzSize, (double)Area.Height / Image.VertSize);
        }

        public override void Refresh()
        {
            int w = Image == null ? 0 : Image.HorzSize, h = Image == null ? 0 : Image.VertSize;
            ScrollBarH.Maximum = Math.Max(0, (int)Math.Ceiling(w * Display.Magnification) - Area.Width);
            ScrollBarV.Maximum = Math.Max(0, (int)Math.Ceiling(h * Display.Magnification) - Area.Height);
            base.Refresh();
        }

        private PointF ToView(CFviPoint p)
        {
            return new PointF((float)(p.X * Display.Magnification - ScrollBarH.Value), (float)(p.Y * Display.Magnification - ScrollBarV.Value));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            CFviImage image = Image;
            if (image != null && image.HorzSize > 0)
            {
                using (Bitmap bmp = new Bitmap(image.HorzSize, image.VertSize, PixelFormat.Format8bppIndexed))
                {
                    ColorPalette palette = bmp.Palette;
                    for (int i = 0; i < 256; i++)
                        palette.Entries[i] = Color.FromArgb(i, i, i);
                    bmp.Palette = palette;
                    BitmapData data = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.WriteOnly, bmp.PixelFormat);
                    for (int y = 0; y < bmp.Height; y++)
                        Marshal.Copy(image.Pixels, y * bmp.Width, data.Scan0 + y * data.Stride, bmp.Width);
                    bmp.UnlockBits(data);
                    e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor;
                    e.Graphics.PixelOffsetMode = PixelOffsetMode.Half;
                    PointF origin = ToView(new CFviPoint(0, 0));
                    e.Graphics.DrawImage(bmp, origin.X, origin.Y, (float)(bmp.Width * Display.Magnification), (float)(bmp.Height * Display.Magnification));
                    e.Graphics.PixelOffsetMode = PixelOffsetMode.Default;
                }
            }
            foreach (CFviOverlay overlay in Display.Overlays)
                if (overlay.Active)
                    foreach (CFviGdiFigure figure in overlay.Figures)
                        if (figure.Enable)
                            figure.Draw(e.Graphics, ToView);
            if (Display.OverlayAscope.Active && image != null && image.HorzSize > 1)
                DrawAscope(e.Graphics, image);
        }

        /// <summary>Draws the grey levels of the image row under the mouse across the view's height.</summary>
        private void DrawAscope(Graphics g, CFviImage image)
        {
            int row = (int)Math.Floor((m_mouse.Y + ScrollBarV.Value) / Display.Magnification);
            if (m_mouse.X < 0 || row < 0 || row >= image.VertSize)
                return;
            PointF[] profile = new PointF[image.HorzSize];
            for (int x = 0; x < image.HorzSize; x++)
                profile[x] = new PointF(ToView(new CFviPoint(x + 0.5, 0)).X, Height - 1 - image[x, row] * (Height - 1) / 255f);
            g.DrawLine(Pens.Cyan, 0, m_mouse.Y, Width, m_mouse.Y);
            g.DrawLines(Pens.Lime, profile);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            m_mouse = e.Location;
            if (Display.OverlayAscope.Active)
                Invalidate();
            base.OnMouseMove(e);
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Refresh();
        }
    }
}
