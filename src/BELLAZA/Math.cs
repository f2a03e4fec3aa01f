/*
 * Static helpers for point and angle arithmetic, a polygon centre found through the FVIL caliper
 * library, and searches for the index of an extreme value. The point and angle Add, Sub and Invert
 * methods write their result into the first argument and return it, and Angle gives a direction
 * from 0 up to 360 degrees.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using FVIL.Data;
using FVIL.Caliper;

using System.Windows.Forms;

namespace BELLAZA
{
	public class Math 
	{
	    public Math()
		{
	    }
	    public static CFviPoint Add(CFviPoint ope1,CFviPoint ope2)
		    {
	        // The sum is stored into ope1's fields before ope1is returned, so the first operand's
	        // X and Y are overwritten.
	        ope1.X = ope1.X + ope2.X;
	        ope1.Y = ope1.Y + ope2.Y;
	        return ope1;
	    }
	    public static CFviPoint Sub(CFviPoint ope1,CFviPoint ope2)
		    {
	        ope1.X = ope1.X - ope2.X;
	        ope1.Y = ope1.Y - ope2.Y;
	        return ope1;
	    }
	    public static CFviPoint Center(CFviPoint ope1,CFviPoint ope2)
		    {
	        return new CFviPoint((ope1.X + ope2.X)/2.0, (ope1.Y + ope2.Y)/2.0);
	    }
	    
	    
	    public static CFviPoint Center(System.Collections.Generic.IList<CFviPoint> points)
        {
		    System.Collections.Generic.List<CFviLine> lines = new System.Collections.Generic.List<CFviLine>();
		    // Each point is joined to the next, and the modulo closes the ring: with four points
		    // the segments are 0-1, 1-2, 2-3 and 3-0.
		    for (int i = 0;i < points.Count; i++) 
            {
		        int i2 = ((i + 1) % points.Count);
		        CFviLineSegment line = new CFviLineSegment(points[i], points[i2]);
		        lines.Add(line.ToCFviLine());
		    }
		    // Only the first four lines are used; fewer than four points leaves the list too
		    // short, and the indexer throws.
		    return FVIL.Caliper.Function.Rectangle(lines[0], lines[1], lines[2], lines[3]).Center;
	    }
	    
	    public static CFviAngle Add(CFviAngle ope1,CFviAngle ope2)
		    {
	        ope1.Degree = ope1.Degree + ope2.Degree;
	        return ope1;
	    }
	    public static CFviAngle Sub(CFviAngle ope1,CFviAngle ope2)
		    {
	        ope1.Degree = ope1.Degree - ope2.Degree;
	        return ope1;
	    }
	    public static CFviAngle Invert(CFviAngle angle)
		    {
	        angle.Degree = -angle.Degree;
	        return angle;
	    }
	    
	    /// <summary>
	    /// axis 기준으로 point의 각도 구하기.
	    /// axis의 0도를 기준으로 시계반대방향.
	    /// </summary>
	    public static CFviAngle Angle(CFviPoint point,CFviPoint axis)
		    {
	        CFviAngle angle = new CFviAngle();
	        double tempxd = point.X - axis.X;
	        double tempyd = point.Y - axis.Y;
	        // When point and axis coincide the direction is undefined, so the angle is returned as
	        // constructed.
	        if (tempxd != 0 || tempyd != 0)
			    {
	            angle.Radian = System.Math.Atan2(tempyd,tempxd);
	            // Atan2 gives -180 to 180 degrees, and negatives are shifted up by 360: a point at
	            // (0,-1) from the axis gives -90 and then 270.
	            if (angle.Degree < 0) 
            {
	                angle = new CFviAngle(360 + angle.Degree);
	            }
	        }
	        return angle;
	    }
	    
	    //최솟값을 찾는다.
	    public static int FindMin(double[] datas) 
		    {
	        int index = 0;
	        for (int i = 0; i < datas.Length; i++) 
			    {
	            // The strict comparison keeps the first index on ties, and empty input returns 0
	            // without reading any element.
	            if (datas[index] > datas[i]) 
			        {
	             
	                index = i;
	            }
	        }
	        return index;
	    }
	    
	    public static int FindMin(System.Collections.Generic.List<double> datas) 
		    {
	        int index = 0;
	        for (int i = 0; i < datas.Count; i++) 
			    {
	            if (datas[index] > datas[i]) 
			        {
	             
	                index = i;
	            }
	        }
	        return index;
	    }
	    
	    //최댓값을 찾는다.
	    public static int FindMax(double[] datas) 
		    {
	        int     index = 0;
	        for (int i = 0; i < datas.Length; i++) 
			    {
	            // As in FindMin, ties keep the earliest index and empty input returns 0.
	            if (datas[index] < datas[i]) 
			        {
	             
	                index = i;
	            }
	        }
	        return index;
	    }
	    
	    public static int FindMax(System.Collections.Generic.List<double> datas) 
		    {
	
	        int     index = 0;
	        for (int i = 0; i < datas.Count; i++) 
			    {
	            if (datas[index] < datas[i]) 
			        {
	             
	                index = i;
	            }
	        }
	        return index;
	    }
	    
	}
}
