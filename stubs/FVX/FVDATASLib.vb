' Stand-in for the ActiveX vision data objects (FVDATASLib): plain value holders.
Namespace FVDATASLib

    Public Interface FvRectangle
        Property xs As Double
        Property ys As Double
        Property xe As Double
        Property ye As Double
    End Interface

    Public Class FvRectangleClass
        Implements FvRectangle
        Public Property xs As Double Implements FvRectangle.xs
        Public Property ys As Double Implements FvRectangle.ys
        Public Property xe As Double Implements FvRectangle.xe
        Public Property ye As Double Implements FvRectangle.ye
    End Class

    Public Class FvLineSegmentClass
        Public Property xs As Double
        Public Property ys As Double
        Public Property xe As Double
        Public Property ye As Double
    End Class

    ''' <summary>An edge found by AxFvxEdge: its position in image pixels.</summary>
    Public Class FvEdgeResultClass
        Public Property x As Double
        Public Property y As Double
    End Class

End Namespace
