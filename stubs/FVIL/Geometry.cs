// Stand-in for the vision library's geometry and caliper functions.
using System;
using FVIL.Data;

namespace FVIL.Geometry
{
    public static class Function
    {
        /// <summary>The point where two lines cross; parallel lines throw.</summary>
        public static CFviPoint CrossPoint(CFviLine l1, CFviLine l2)
        {
            double det = l1.A * l2.B - l2.A * l1.B;
            if (Math.Abs(det) < 1e-12)
                throw new CFviException(CFviException.BadParameter, "CrossPoint", "The lines are parallel.");
            return new CFviPoint((l1.B * l2.C - l2.B * l1.C) / det, (l2.A * l1.C - l1.A * l2.C) / det);
        }
    }
}

namespace FVIL.Caliper
{
    public static class Function
    {
        /// <summary>The rectangle bounded by four lines in turn: its corners are where neighbouring
        /// lines cross, its angle that of the first line.</summary>
        public static CFviRectangle Rectangle(CFviLine l1, CFviLine l2, CFviLine l3, CFviLine l4)
        {
            CFviLine[] lines = { l1, l2, l3, l4 };
            CFviPoint[] corners = new CFviPoint[4];
            double cx = 0, cy = 0;
            for (int i = 0; i < 4; i++)
            {
                corners[i] = FVIL.Geometry.Function.CrossPoint(lines[(i + 3) % 4], lines[i]);
                cx += corners[i].X / 4;
                cy += corners[i].Y / 4;
            }
            double width = Math.Sqrt(Math.Pow(corners[1].X - corners[0].X, 2) + Math.Pow(corners[1].Y - corners[0].Y, 2));
            double height = Math.Sqrt(Math.Pow(corners[3].X - corners[0].X, 2) + Math.Pow(corners[3].Y - corners[0].Y, 2));
            CFviAngle angle = new CFviAngle();
            angle.Radian = Math.Atan2(corners[1].Y - corners[0].Y, corners[1].X - corners[0].X);
            return new CFviRectangle
            {
                St = new CFviPoint(cx - width / 2, cy - height / 2),
                Ed = new CFviPoint(cx + width / 2, cy + height / 2),
                Angle = angle,
            };
        }
    }
}
