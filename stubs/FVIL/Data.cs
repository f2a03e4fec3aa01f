// Stand-in for the vision library's data types: an 8-bit grey image and plain geometry values.
using System;

namespace FVIL.Data
{
    public enum PixelMode
    {
        Mono,
    }

    /// <summary>An 8-bit grey image, empty until it is sized or loaded.</summary>
    public class CFviImage
    {
        /// <summary>Grey levels, row by row from the top.</summary>
        internal byte[] Pixels = new byte[0];

        public int HorzSize { get; private set; }
        public int VertSize { get; private set; }

        /// <summary>The grey level, taking the nearest pixel inside the image.</summary>
        internal byte this[int x, int y]
        {
            get { return Pixels[Math.Min(Math.Max(y, 0), VertSize - 1) * HorzSize + Math.Min(Math.Max(x, 0), HorzSize - 1)]; }
        }

        internal void Assign(int width, int height, byte[] pixels)
        {
            HorzSize = width;
            VertSize = height;
            Pixels = pixels;
        }

        /// <summary>Changes the size, keeping the pixels that stay inside; new ones are black.</summary>
        internal void Resize(int width, int height)
        {
            byte[] pixels = new byte[width * height];
            for (int y = 0; y < Math.Min(height, VertSize); y++)
                Array.Copy(Pixels, y * HorzSize, pixels, y * width, Math.Min(width, HorzSize));
            Assign(width, height, pixels);
        }
    }

    public struct CFviPoint
    {
        public double X { get; set; }
        public double Y { get; set; }

        public CFviPoint(double x, double y) : this()
        {
            X = x;
            Y = y;
        }
    }

    public struct CFviAngle
    {
        public double Degree { get; set; }

        public double Radian
        {
            get { return Degree * Math.PI / 180.0; }
            set { Degree = value * 180.0 / Math.PI; }
        }

        public CFviAngle(double degree) : this()
        {
            Degree = degree;
        }
    }

    /// <summary>A rectangle from St to Ed, turned by Angle about its centre.</summary>
    public struct CFviRectangle
    {
        public CFviPoint St { get; set; }
        public CFviPoint Ed { get; set; }
        public CFviAngle Angle { get; set; }

        public CFviPoint Center
        {
            get { return new CFviPoint((St.X + Ed.X) / 2.0, (St.Y + Ed.Y) / 2.0); }
        }
    }

    /// <summary>The straight line A x + B y + C = 0.</summary>
    public struct CFviLine
    {
        internal double A, B, C;
    }

    public struct CFviLineSegment
    {
        public CFviPoint St { get; set; }
        public CFviPoint Ed { get; set; }

        public CFviLineSegment(CFviPoint st, CFviPoint ed) : this()
        {
            St = st;
            Ed = ed;
        }

        /// <summary>The line through both ends.</summary>
        public CFviLine ToCFviLine()
        {
            double a = Ed.Y - St.Y, b = St.X - Ed.X;
            return new CFviLine { A = a, B = b, C = -(a * St.X + b * St.Y) };
        }
    }
}
