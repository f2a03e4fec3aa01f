/*
 * Checks the point and angle helpers in BELLAZA.Math against hand-worked values, using CFviPoint
 * and CFviAngle from FVIL.Data. It covers angles of a point around an axis, the index of an array
 * or list extreme, centres, and point and angle sums and differences.
 */
using System.Collections.Generic;
using FVIL.Data;
using Xunit;

namespace BoxEdge.Tests
{
    public class MathTests
    {
        [Theory]
        [InlineData(1, 1, 45)]
        [InlineData(-1, 1, 135)]
        [InlineData(-1, -1, 225)]
        [InlineData(1, -1, 315)]
        [InlineData(0, 0, 0)]
        public void AngleOfAPointAroundAnAxisRunsFrom0To360(double dx, double dy, double degree)
        {
            // The point is the axis (10, 20) plus (dx, dy), so (1, 1) lands at 45 and the
            // quadrants step by 90; a zero offset gives 0. The final 9 is the decimal precision.
            Assert.Equal(degree, BELLAZA.Math.Angle(new CFviPoint(10 + dx, 20 + dy), new CFviPoint(10, 20)).Degree, 9);
        }

        [Fact]
        public void FindMinAndFindMaxGiveTheFirstExtreme()
        {
            double[] data = { 3, 1, 4, 1, 5, 9, 2, 9 };
            // The minimum 1 sits at indices 1 and 3 and the maximum 9 at indices 5 and 7, so
            // expecting 1 and 5 pins the first occurrence.
            Assert.Equal(new[] { 1, 5 }, new[] { BELLAZA.Math.FindMin(data), BELLAZA.Math.FindMax(data) });
            List<double> list = new List<double>(data);
            Assert.Equal(new[] { 1, 5 }, new[] { BELLAZA.Math.FindMin(list), BELLAZA.Math.FindMax(list) });
        }

        [Fact]
        public void CenterOfFourPointsIsTheMiddleOfTheirRectangle()
        {
            // Both the mean of these four points and the middle of their bounding box are (1.5,
            // 2), so either computation passes.
            CFviPoint centre = BELLAZA.Math.Center(new[] { new CFviPoint(0, 0), new CFviPoint(4, 2), new CFviPoint(3, 4), new CFviPoint(-1, 2) });
            Assert.Equal(1.5, centre.X, 9);
            Assert.Equal(2, centre.Y, 9);
        }

        [Fact]
        public void PointAndAngleArithmetic()
        {
            CFviPoint a = new CFviPoint(1, 2), b = new CFviPoint(3, 5);
            Assert.Equal(new CFviPoint(4, 7), BELLAZA.Math.Add(a, b));
            Assert.Equal(new CFviPoint(-2, -3), BELLAZA.Math.Sub(a, b));
            Assert.Equal(new CFviPoint(2, 3.5), BELLAZA.Math.Center(a, b));
            Assert.Equal(80, BELLAZA.Math.Add(new CFviAngle(30), new CFviAngle(50)).Degree);
            // 30 minus 50 stays at -20 rather than wrapping to 340, and Invert likewise gives -30.
            Assert.Equal(-20, BELLAZA.Math.Sub(new CFviAngle(30), new CFviAngle(50)).Degree);
            Assert.Equal(-30, BELLAZA.Math.Invert(new CFviAngle(30)).Degree);
        }
    }
}
