' Stand-in for the ActiveX region-of-interest control: keeps one rectangle and edits it in a
' modal dialog that shows its four corner values.
Namespace AxFVXCOMROILib

    Public Class AxFvxROI
        Inherits AxFVXCOMLib.AxFvxControl

        Private m_Rect As FVDATASLib.FvRectangleClass

        Public Property UsePoint As Boolean
        Public Property UseRectangle As Boolean = True

        Public Sub SetRectangle(ByVal Rect As FVDATASLib.FvRectangle)
            m_Rect = New FVDATASLib.FvRectangleClass With {.xs = Rect.xs, .ys = Rect.ys, .xe = Rect.xe, .ye = Rect.ye}
        End Sub

        ''' <summary>Fills Rect with the rectangle that is set.</summary>
        Public Sub GetRectangle(ByVal Rect As FVDATASLib.FvRectangle)
            Rect.xs = m_Rect.xs
            Rect.ys = m_Rect.ys
            Rect.xe = m_Rect.xe
            Rect.ye = m_Rect.ye
        End Sub

        ''' <summary>1 when a rectangle is set, else 0.</summary>
        Public Function CheckRectangle() As Integer
            Return If(m_Rect Is Nothing, 0, 1)
        End Function

        ''' <summary>Lets the user edit the rectangle's corners inside the image; Result is 1 on OK and
        ''' 0 on Cancel.</summary>
        Public Sub MakeROIDialog(ByVal Image As Object, ByRef Result As Integer)
            Dim Img As AxFVXCOMIMAGELib.AxFvxImage = CType(Image, AxFVXCOMIMAGELib.AxFvxImage)
            Dim Rect As FVDATASLib.FvRectangleClass = If(m_Rect, New FVDATASLib.FvRectangleClass)
            Using Dialog As New Form
                Dialog.Text = "ROI"
                Dialog.FormBorderStyle = FormBorderStyle.FixedDialog
                Dialog.StartPosition = FormStartPosition.CenterParent
                Dialog.ClientSize = New Size(220, 150)
                Dim Values As Double() = {Rect.xs, Rect.ys, Rect.xe, Rect.ye}
                Dim Names As String() = {"xs", "ys", "xe", "ye"}
                Dim Fields(3) As NumericUpDown
                For i As Integer = 0 To 3
                    Dim Limit As Integer = If(i Mod 2 = 0, Img.ImageWidth, Img.ImageHeight) - 1
                    Dialog.Controls.Add(New Label With {.Text = Names(i), .Location = New Point(10 + (i Mod 2) * 105, 12 + (i \ 2) * 40), .AutoSize = True})
                    Fields(i) = New NumericUpDown With {.Name = Names(i), .Maximum = Limit, .Enabled = UseRectangle,
                        .Value = CDec(System.Math.Max(0, System.Math.Min(Limit, Values(i)))),
                        .Location = New Point(35 + (i Mod 2) * 105, 10 + (i \ 2) * 40), .Width = 70}
                    Dialog.Controls.Add(Fields(i))
                Next
                Dim OK As New Button With {.Name = "OK", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(30, 110)}
                Dim Cancel As New Button With {.Name = "Cancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(115, 110)}
                Dialog.Controls.AddRange(New Control() {OK, Cancel})
                Dialog.AcceptButton = OK
                Dialog.CancelButton = Cancel
                If Dialog.ShowDialog(FindForm()) = DialogResult.OK Then
                    m_Rect = New FVDATASLib.FvRectangleClass With {.xs = Fields(0).Value, .ys = Fields(1).Value, .xe = Fields(2).Value, .ye = Fields(3).Value}
                    Result = 1
                Else
                    Result = 0
                End If
            End Using
        End Sub
    End Class

End Namespace
