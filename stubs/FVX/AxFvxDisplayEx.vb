' Stand-in for the ActiveX display control: shows the image at 1:1 from the top-left corner,
' with an overlay of rectangles, lines and edge crosses, and reports the mouse in image pixels.
Namespace AxFVXCOMDISPLAYEXLib

    Public Class _IFvxDisplayExEvents_MouseDownEvent
        ''' <summary>1 = left, 2 = right, 4 = middle.</summary>
        Public button As Short
        Public x As Integer
        Public y As Integer

        Public Sub New(ByVal button As Short, ByVal x As Integer, ByVal y As Integer)
            Me.button = button
            Me.x = x
            Me.y = y
        End Sub
    End Class

    Public Class _IFvxDisplayExEvents_MouseMoveEvent
        Inherits _IFvxDisplayExEvents_MouseDownEvent

        Public Sub New(ByVal button As Short, ByVal x As Integer, ByVal y As Integer)
            MyBase.New(button, x, y)
        End Sub
    End Class

    Public Class AxFvxDisplayEx
        Inherits AxFVXCOMLib.AxFvxControl

        ''' <summary>One overlay figure: a rectangle, a line or a cross, with the pen colour of its call.</summary>
        Private Structure Figure
            Public Kind As Integer
            Public Color As Color
            Public X1, Y1, X2, Y2 As Single
        End Structure

        Private Const KIND_RECTANGLE As Integer = 0
        Private Const KIND_LINE As Integer = 1
        Private Const KIND_CROSS As Integer = 2

        Private m_Image As Bitmap
        Private m_Figures As New List(Of Figure)

        Public Event MouseDownEvent(ByVal sender As Object, ByVal e As _IFvxDisplayExEvents_MouseDownEvent)
        Public Event MouseMoveEvent(ByVal sender As Object, ByVal e As _IFvxDisplayExEvents_MouseMoveEvent)

        Public Property PenColor As Color = Color.White

        Public Sub New()
            Visible = True
        End Sub

        Public Sub CreateDisplay()
            DoubleBuffered = True
            BackColor = Color.Black
        End Sub

        ''' <summary>Shows a copy of the image.</summary>
        Public Sub DrawImage(ByVal Image As Object)
            Dim Img As AxFVXCOMIMAGELib.AxFvxImage = CType(Image, AxFVXCOMIMAGELib.AxFvxImage)
            Dim Width As Integer = Img.ImageWidth, Height As Integer = Img.ImageHeight
            Dim Bmp As New Bitmap(Width, Height, Imaging.PixelFormat.Format8bppIndexed)
            Dim Palette As Imaging.ColorPalette = Bmp.Palette
            For i As Integer = 0 To 255
                Palette.Entries(i) = Color.FromArgb(i, i, i)
            Next
            Bmp.Palette = Palette
            Dim Data As Imaging.BitmapData = Bmp.LockBits(New Rectangle(0, 0, Width, Height), Imaging.ImageLockMode.WriteOnly, Bmp.PixelFormat)
            For y As Integer = 0 To Height - 1
                System.Runtime.InteropServices.Marshal.Copy(Img.Pixels, y * Width, Data.Scan0 + y * Data.Stride, Width)
            Next
            Bmp.UnlockBits(Data)
            If m_Image IsNot Nothing Then m_Image.Dispose()
            m_Image = Bmp
            Invalidate()
        End Sub

        ''' <summary>Adds a copy of the object, as it is now, to the overlay in the current PenColor.</summary>
        Public Sub DrawData(ByVal Layer As Integer, ByVal Data As Object)
            Dim Item As New Figure With {.Color = PenColor}
            If TypeOf Data Is FVDATASLib.FvRectangle Then
                Dim Rect As FVDATASLib.FvRectangle = Data
                Item.Kind = KIND_RECTANGLE
                Item.X1 = Rect.xs : Item.Y1 = Rect.ys : Item.X2 = Rect.xe : Item.Y2 = Rect.ye
            ElseIf TypeOf Data Is FVDATASLib.FvLineSegmentClass Then
                Dim Line As FVDATASLib.FvLineSegmentClass = Data
                Item.Kind = KIND_LINE
                Item.X1 = Line.xs : Item.Y1 = Line.ys : Item.X2 = Line.xe : Item.Y2 = Line.ye
            Else
                Dim Edge As FVDATASLib.FvEdgeResultClass = Data
                Item.Kind = KIND_CROSS
                Item.X1 = Edge.x : Item.Y1 = Edge.y
            End If
            m_Figures.Add(Item)
            Invalidate()
        End Sub

        Public Sub ClearOverlay()
            m_Figures.Clear()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_Image IsNot Nothing Then e.Graphics.DrawImageUnscaled(m_Image, 0, 0)
            For Each Item As Figure In m_Figures
                Using Pen As New Pen(Item.Color)
                    Select Case Item.Kind
                        Case KIND_RECTANGLE
                            e.Graphics.DrawRectangle(Pen, System.Math.Min(Item.X1, Item.X2), System.Math.Min(Item.Y1, Item.Y2), System.Math.Abs(Item.X2 - Item.X1), System.Math.Abs(Item.Y2 - Item.Y1))
                        Case KIND_LINE
                            e.Graphics.DrawLine(Pen, Item.X1, Item.Y1, Item.X2, Item.Y2)
                        Case Else
                            e.Graphics.DrawLine(Pen, Item.X1 - 4, Item.Y1, Item.X1 + 4, Item.Y1)
                            e.Graphics.DrawLine(Pen, Item.X1, Item.Y1 - 4, Item.X1, Item.Y1 + 4)
                    End Select
                End Using
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            RaiseEvent MouseDownEvent(Me, New _IFvxDisplayExEvents_MouseDownEvent(ButtonCode(e.Button), e.X, e.Y))
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            RaiseEvent MouseMoveEvent(Me, New _IFvxDisplayExEvents_MouseMoveEvent(ButtonCode(e.Button), e.X, e.Y))
        End Sub

        Private Shared Function ButtonCode(ByVal Buttons As MouseButtons) As Short
            Return CShort(If((Buttons And MouseButtons.Left) <> 0, 1, 0) Or If((Buttons And MouseButtons.Right) <> 0, 2, 0) Or If((Buttons And MouseButtons.Middle) <> 0, 4, 0))
        End Function
    End Class

End Namespace
