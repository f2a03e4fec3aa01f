// Stand-in for the vision library's box edge finder: scans lines spread across a box and takes
// the first edge of each from a differential filter of the grey-level profile.
using System;
using System.Collections.Generic;
using FVIL.Data;

namespace FVIL.Edge
{
    /// <summary>The grey-level change that counts as an edge, in the scan's direction.</summary>
    public enum Direction
    {
        DarkToBright,
        BrightToDark,
        BothDirections,
    }

    public enum ScanDirection
    {
        ToRight,
        ToLeft,
        ToDown,
        ToUp,
    }

    public class CFviEdgeData
    {
        public CFviPoint Position { get; internal set; }
    }

    public class CFviBoxEdge
    {
        public CFviImage[] SrcImages { get; } = new CFviImage[1];
        public CFviRectangle Box { get; set; }
        /// <summary>The number of scan lines, spread evenly from one side of the box to the other.</summary>
        public int Number { get; set; } = 3;
        public ScanDirection ScanDirection { get; set; }
        public Direction EdgeDirection { get; set; }
        /// <summary>The smallest filter response that is an edge, 1-255; -1 takes MaxThreshold
        /// percent of the line's strongest response.</summary>
        public int Threshold { get; set; } = -1;
        public int MaxThreshold { get; set; } = 75;
        /// <summary>The filter: the mean of Foot samples after a point minus the mean of Foot samples
        /// before it, the two groups Len samples apart.</summary>
        public int Foot { get; set; } = 1;
        public int Len { get; set; }
        /// <summary>Half width of the projection: each sample averages 2 * LineWidth + 1 pixels across the line.</summary>
        public int LineWidth { get; set; }
        /// <summary>The responses on each side of the peak that weigh in its sub-pixel position.</summary>
        public int Around { get; set; } = 2;
        public List<CFviEdgeData> Result { get; } = new List<CFviEdgeData>();

        public void Execute()
        {
            CFviImage image = SrcImages[0];
            if (image == null || image.HorzSize == 0)
                throw new CFviException(CFviException.BadArgument, "CFviBoxEdge.Execute", "No image.");
            double x0 = Math.Min(Box.St.X, Box.Ed.X), x1 = Math.Max(Box.St.X, Box.Ed.X);
            double y0 = Math.Min(Box.St.Y, Box.Ed.Y), y1 = Math.Max(Box.St.Y, Box.Ed.Y);
            if (x1 - x0 < 1 || y1 - y0 < 1 || Number < 1 || Foot < 1 || Len < 0 || LineWidth < 0 || Around < 0)
                throw new CFviException(CFviException.BadParameter, "CFviBoxEdge.Execute", "Empty box or bad parameter.");

            Result.Clear();
            bool across = ScanDirection == ScanDirection.ToRight || ScanDirection == ScanDirection.ToLeft;
            double spread = across ? y1 - y0 : x1 - x0;
            for (int i = 0; i < Number; i++)
            {
                double offset = Number > 1 ? spread * i / (Number - 1) : 0;
                CFviPoint start, step;
                double length;
                switch (ScanDirection)
                {
                    case ScanDirection.ToRight: start = new CFviPoint(x0, y0 + offset); step = new CFviPoint(1, 0); length = x1 - x0; break;
                    case ScanDirection.ToLeft: start = new CFviPoint(x1, y0 + offset); step = new CFviPoint(-1, 0); length = x1 - x0; break;
                    case ScanDirection.ToDown: start = new CFviPoint(x0 + offset, y0); step = new CFviPoint(0, 1); length = y1 - y0; break;
                    default: start = new CFviPoint(x0 + offset, y1); step = new CFviPoint(0, -1); length = y1 - y0; break;
                }
                double? t = FirstEdge(Profile(image, start, step, (int)length + 1));
                if (t.HasValue)
                    Result.Add(new CFviEdgeData { Position = new CFviPoint(start.X + step.X * t.Value, start.Y + step.Y * t.Value) });
            }
        }

        /// <summary>The grey levels along the line, each the mean across it.</summary>
        private double[] Profile(CFviImage image, CFviPoint start, CFviPoint step, int count)
        {
            double[] profile = new double[count];
            for (int k = 0; k < count; k++)
            {
                double sum = 0;
                for (int j = -LineWidth; j <= LineWidth; j++)
                    sum += image[(int)Math.Round(start.X + step.X * k - step.Y * j), (int)Math.Round(start.Y + step.Y * k + step.X * j)];
                profile[k] = sum / (2 * LineWidth + 1);
            }
            return profile;
        }

        /// <summary>The sub-pixel place, in samples from the start, of the first edge; null if none.</summary>
        private double? FirstEdge(double[] profile)
        {
            // response[i] sits between sample i (the end of the group before) and i + Len + 1.
            int count = profile.Length - Foot - Len - Foot + 1;
            if (count <= 0)
                return null;
            double[] response = new double[count];
            double strongest = 0;
            for (int i = 0; i < count; i++)
            {
                double before = 0, after = 0;
                for (int f = 0; f < Foot; f++)
                {
                    before += profile[i + f];
                    after += profile[i + Foot + Len + f];
                }
                double d = (after - before) / Foot;
                response[i] = EdgeDirection == Direction.DarkToBright ? d : EdgeDirection == Direction.BrightToDark ? -d : Math.Abs(d);
                strongest = Math.Max(strongest, response[i]);
            }
            double threshold = Threshold == -1 ? strongest * MaxThreshold / 100.0 : Threshold;
            int peak = Array.FindIndex(response, r => r > 0 && r >= threshold);
            if (peak < 0)
                return null;
            while (peak + 1 < count && response[peak + 1] > response[peak])
                peak++;
            // A flat top (a clean step gives Len + 1 equal responses) peaks at its middle.
            int top = peak;
            while (top + 1 < count && response[top + 1] == response[peak])
                top++;
            double middle = (peak + top) / 2.0;
            double weight = 0, place = 0;
            for (int i = Math.Max(0, (int)Math.Ceiling(middle - Around)); i <= Math.Min(count - 1, (int)Math.Floor(middle + Around)); i++)
                if (response[i] > 0)
                {
                    weight += response[i];
                    place += response[i] * i;
                }
            return place / weight + Foot - 1 + (Len + 1) / 2.0;
        }
    }
}
