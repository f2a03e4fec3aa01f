// Stand-in for the vision library's display model: overlays of figures in image coordinates,
// drawn by FVIL.Forms.CFviImageView.
using System;
using System.Collections.Generic;
using System.Drawing;
using FVIL.Data;

namespace FVIL.GDI
{
    public enum FigureStyle
    {
        Cross,
        DiagonalCross,
    }

    /// <summary>Where the text lies from its position.</summary>
    public enum TextAlign
    {
        RightTop,
    }

    /// <summary>A figure of an overlay; only enabled figures are drawn.</summary>
    public abstract class CFviGdiFigure
    {
        public bool Enable { get; set; } = true;

        internal abstract void Draw(Graphics g, Func<CFviPoint, PointF> toView);

        internal static CFviPoint Turn(CFviPoint p, CFviPoint axis, CFviAngle angle)
        {
            double c = Math.Cos(angle.Radian), s = Math.Sin(angle.Radian);
            double dx = p.X - axis.X, dy = p.Y - axis.Y;
            return new CFviPoint(axis.X + dx * c - dy * s, axis.Y + dx * s + dy * c);
        }
    }

    /// <summary>A rectangle from St to Ed, turned by Angle about Axis.</summary>
    public class CFviGdiRectangle : CFviGdiFigure
    {
        public Pen Pen { get; } = new Pen(Color.White);
        public CFviPoint St { get; set; }
        public CFviPoint Ed { get; set; }
        public CFviAngle Angle { get; set; }
        public CFviPoint Axis { get; set; }
        public double Width { get { return Ed.X - St.X; } }
        public double Height { get { return Ed.Y - St.Y; } }

        public CFviRectangle ToCFviRectangle()
        {
            return new CFviRectangle { St = St, Ed = Ed, Angle = Angle };
        }

        internal override void Draw(Graphics g, Func<CFviPoint, PointF> toView)
        {
            CFviPoint[] corners = { St, new CFviPoint(Ed.X, St.Y), Ed, new CFviPoint(St.X, Ed.Y) };
            g.DrawPolygon(Pen, Array.ConvertAll(corners, p => toView(Turn(p, Axis, Angle))));
        }
    }

    public class CFviGdiLineSegment : CFviGdiFigure
    {
        public Pen Pen { get; } = new Pen(Color.White);
        public CFviPoint St { get; set; }
        public CFviPoint Ed { get; set; }

        internal override void Draw(Graphics g, Func<CFviPoint, PointF> toView)
        {
            g.DrawLine(Pen, toView(St), toView(Ed));
        }
    }

    /// <summary>A point marked by a cross of Size (in screen pixels), turned by Angle.</summary>
    public class CFviGdiPoint : CFviGdiFigure
    {
        public Pen Pen { get; } = new Pen(Color.White);
        public double X { get; set; }
        public double Y { get; set; }
        public CFviAngle Angle { get; set; }
        public Size Size { get; set; } = new Size(5, 5);
        public FigureStyle Style { get; set; }

        public CFviGdiPoint()
        {
        }

        public CFviGdiPoint(CFviPoint position)
        {
            X = position.X;
            Y = position.Y;
        }

        internal override void Draw(Graphics g, Func<CFviPoint, PointF> toView)
        {
            PointF c = toView(new CFviPoint(X, Y));
            double first = Angle.Radian + (Style == FigureStyle.DiagonalCross ? Math.PI / 4 : 0);
            for (int arm = 0; arm < 2; arm++)
            {
                double a = first + arm * Math.PI / 2;
                float dx = (float)(Math.Cos(a) * Size.Width / 2), dy = (float)(Math.Sin(a) * Size.Height / 2);
                g.DrawLine(Pen, c.X - dx, c.Y - dy, c.X + dx, c.Y + dy);
            }
        }
    }

    public class CFviGdiString : CFviGdiFigure
    {
        public string Text { get; set; } = "";
        public CFviPoint Position { get; set; }
        public TextAlign Align { get; set; }
        public Color Color { get; set; } = Color.White;

        internal override void Draw(Graphics g, Func<CFviPoint, PointF> toView)
        {
            PointF p = toView(Position);
            using (Font font = new Font(FontFamily.GenericSansSerif, 9))
            using (Brush brush = new SolidBrush(Color))
                g.DrawString(Text, font, brush, p.X, p.Y - font.GetHeight(g));
        }
    }

    public class CFviOverlay
    {
        public List<CFviGdiFigure> Figures { get; } = new List<CFviGdiFigure>();
        public bool Active { get; set; } = true;
    }

    /// <summary>What a view shows over its image: the overlays, the magnification and the A-scope
    /// (the grey-level profile of the row under the mouse).</summary>
    public class CFviDisplay
    {
        public List<CFviOverlay> Overlays { get; } = new List<CFviOverlay>();
        public double Magnification { get; set; } = 1;
        public CFviOverlay OverlayAscope { get; } = new CFviOverlay { Active = false };
    }
}
