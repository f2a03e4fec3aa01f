' Stand-in for the ActiveX edge control: finds grey-level steps along a scan line.
Namespace FVXCOMEDGELib
    ''' <summary>The colour of the object, on which the scan starts.</summary>
    Public Enum EDGE_COLOR_TYPE
        EDGE_COLOR_NONE = 0
        EDGE_DARK_COLOR = 1
        EDGE_WHITE_COLOR = 2
    End Enum
End Namespace

Namespace AxFVXCOMEDGELib

    Public Class AxFvxEdge
        Inherits AxFVXCOMLib.AxFvxControl

        Private Const ERR_PARAMETER As Integer = 4005
        Private Const ERR_TYPE As Integer = 4006
        Private Const ERR_NULL As Integer = 4007

        Private m_Results As New List(Of PointF)

        ''' <summary>The smallest step, in grey levels, between neighbouring samples that counts as an edge.</summary>
        Public Property Thresh As Integer
        ''' <summary>Half width of the projection: each sample averages 2 * LineWidth + 1 pixels across the line.</summary>
        Public Property LineWidth As Integer
        Public Property EdgeColor As FVXCOMEDGELib.EDGE_COLOR_TYPE

        ''' <summary>Scans the image from (xs, ys) to (xe, ye) one pixel at a time; Result is the number
        ''' of edges found, in the order met.</summary>
        Public Sub Execute(ByVal Image As Object, ByVal Line As Object, ByRef Result As Integer)
            If Image Is Nothing Or Line Is Nothing Then Fail(ERR_NULL, "Null argument.")
            Dim Img As AxFVXCOMIMAGELib.AxFvxImage = TryCast(Image, AxFVXCOMIMAGELib.AxFvxImage)
            Dim Seg As FVDATASLib.FvLineSegmentClass = TryCast(Line, FVDATASLib.FvLineSegmentClass)
            If Img Is Nothing Or Seg Is Nothing Then Fail(ERR_TYPE, "Wrong argument type.")
            If LineWidth < 0 Or Thresh < 0 Then Fail(ERR_PARAMETER, "Bad parameter.")

            Dim dx As Double = Seg.xe - Seg.xs, dy As Double = Seg.ye - Seg.ys
            Dim Steps As Integer = CInt(System.Math.Ceiling(System.Math.Max(System.Math.Abs(dx), System.Math.Abs(dy))))
            Dim Length As Double = System.Math.Sqrt(dx * dx + dy * dy)
            Dim ux As Double = 0, uy As Double = 0, nx As Double = 0, ny As Double = 0
            If Steps > 0 Then
                ux = dx / Steps
                uy = dy / Steps
                nx = -dy / Length
                ny = dx / Length
            End If

            Dim Samples(Steps) As Double
            For k As Integer = 0 To Steps
                Dim Sum As Double = 0
                For j As Integer = -LineWidth To LineWidth
                    Dim x As Integer = CInt(System.Math.Round(Seg.xs + ux * k + nx * j))
                    Dim y As Integer = CInt(System.Math.Round(Seg.ys + uy * k + ny * j))
                    If x < 0 Or y < 0 Or x >= Img.ImageWidth Or y >= Img.ImageHeight Then
                        Fail(ERR_PARAMETER, "The scan line leaves the image.")
                    End If
                    Sum += Img.GetPixel(x, y)
                Next
                Samples(k) = Sum / (2 * LineWidth + 1)
            Next

            m_Results.Clear()
            For k As Integer = 0 To Steps - 1
                Dim StepSize As Double = Samples(k + 1) - Samples(k)
                Dim Found As Boolean
                Select Case EdgeColor
                    Case FVXCOMEDGELib.EDGE_COLOR_TYPE.EDGE_DARK_COLOR
                        Found = StepSize > 0 And StepSize >= Thresh
                    Case FVXCOMEDGELib.EDGE_COLOR_TYPE.EDGE_WHITE_COLOR
                        Found = StepSize < 0 And -StepSize >= Thresh
                    Case Else
                        Found = StepSize <> 0 And System.Math.Abs(StepSize) >= Thresh
                End Select
                If Found Then m_Results.Add(New PointF(CSng(Seg.xs + ux * (k + 0.5)), CSng(Seg.ys + uy * (k + 0.5))))
            Next
            Result = m_Results.Count
            Succeed()
        End Sub

        ''' <summary>Fills Result with the Index-th edge from the start of the last scan.</summary>
        Public Sub GetResult(ByVal Index As Integer, ByVal Result As Object)
            If Index < 0 Or Index >= m_Results.Count Then Fail(ERR_PARAMETER, "No such result.")
            Dim Edge As FVDATASLib.FvEdgeResultClass = CType(Result, FVDATASLib.FvEdgeResultClass)
            Edge.x = m_Results(Index).X
            Edge.y = m_Results(Index).Y
            Succeed()
        End Sub
    End Class

End Namespace
