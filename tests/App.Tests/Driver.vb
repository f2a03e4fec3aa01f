''' <summary>
''' Plays the user: answers each modal dialog that opens with the next queued answer, and closes
''' message boxes, keeping their text. Runs from a timer on the test's thread, whose modal loops
''' drive it. An answer is given again on each tick while its dialog stays open and on top, so one
''' that isn't ready yet waits; a dialog still open after ten seconds is cancelled and noted.
''' </summary>
Public Class Driver
    Implements IDisposable

    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private ReadOnly Answering As New Dictionary(Of Form, Tuple(Of Action(Of Form), Date))
    Private WithEvents Ticker As New Timer With {.Interval = 50, .Enabled = True}
    Public ReadOnly Messages As New List(Of String)

    Public Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Sub Answer(ParamArray Actions As Action(Of Form)())
        For Each Action In Actions
            Answers.Enqueue(Action)
        Next
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        Ticker.Enabled = False
        Dim Shown = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList()
        For Each Dialog In Shown
            Dim Given As Tuple(Of Action(Of Form), Date) = Nothing
            If Not Answering.TryGetValue(Dialog, Given) Then
                Given = Tuple.Create(NextAnswer(Dialog), Now.AddSeconds(10))
                Answering(Dialog) = Given
                AddHandler Dialog.VisibleChanged, Sub() Answering.Remove(Dialog)
            ElseIf Dialog IsNot Shown.Last() Then
                Continue For
            ElseIf Now > Given.Item2 Then
                Messages.Add("unanswered dialog " & Dialog.Text)
                Dialog.DialogResult = DialogResult.Cancel
                Continue For
            End If
            Given.Item1.Invoke(Dialog)
        Next
        Ticker.Enabled = True
    End Sub

    Private Function NextAnswer(Dialog As Form) As Action(Of Form)
        Dim Text = Dialog.GetType().GetField("msgbox_text", Flags)
        If Text IsNot Nothing Then
            Messages.Add(CStr(Text.GetValue(Dialog)))
            Return Sub(d) d.DialogResult = DialogResult.OK
        ElseIf Answers.Count > 0 Then
            Return Answers.Dequeue()
        End If
        Messages.Add("unexpected dialog " & Dialog.Text)
        Return Sub(d) d.DialogResult = DialogResult.Cancel
    End Function

    ''' <summary>Presses the named button.</summary>
    Public Shared Function Click(Name As String) As Action(Of Form)
        Return Sub(Dialog) CType(Dialog.Controls.Find(Name, True)(0), Button).PerformClick()
    End Function

    ''' <summary>Types the path into the file dialog and presses its Open or Save button, once the
    ''' dialog is ready. Mono's file dialog lists the folder on one thread, then makes thumbnails on
    ''' another that waits for the dialog while holding a lock that closing the dialog takes; so the
    ''' answer waits for the listing, and presses the button holding that lock. Nothing cancels.</summary>
    Public Shared Function Choose(Path As String) As Action(Of Form)
        Return Sub(Dialog)
                   Dim View = Dialog.Controls.OfType(Of ListView)().First()
                   If CType(Member(Member(View, "vfs"), "worker"), Threading.Thread).IsAlive Then Return
                   Application.DoEvents()
                   Dim Thumbnails = Member(View, "thumbCreator")
                   If Thumbnails Is Nothing Then Return
                   Dim ThumbnailLock = Member(Thumbnails, "lockobject")
                   If Not Threading.Monitor.TryEnter(ThumbnailLock) Then Return
                   Try
                       If Path IsNot Nothing Then Dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Path
                       Dialog.Controls.OfType(Of Button)().First(Function(b) If(Path Is Nothing, b.Text = "Cancel", b.Text = "Open" Or b.Text = "Save")).PerformClick()
                   Finally
                       Threading.Monitor.Exit(ThumbnailLock)
                   End Try
               End Sub
    End Function

    ''' <summary>Sets the named fields of the dialog, then presses the button.</summary>
    Public Shared Function Fill(ButtonName As String, ParamArray Values As Object()) As Action(Of Form)
        Return Sub(Dialog)
                   For i = 0 To Values.Length - 1 Step 2
                       Dim Field = Dialog.Controls.Find(CStr(Values(i)), True)(0)
                       If TypeOf Field Is NumericUpDown Then CType(Field, NumericUpDown).Value = CDec(Values(i + 1)) Else Field.Text = CStr(Values(i + 1))
                   Next
                   Click(ButtonName)(Dialog)
               End Sub
    End Function

    ''' <summary>A member of any access, read by reflection as the tests see the program's inside.</summary>
    Public Shared Function Member(Target As Object, Name As String) As Object
        Dim Prop = Target.GetType().GetProperty(Name, Flags)
        If Prop IsNot Nothing Then Return Prop.GetValue(Target)
        Return Target.GetType().GetField(Name, Flags).GetValue(Target)
    End Function

    Public Shared Function Invoke(Target As Object, Name As String, ParamArray Args As Object()) As Object
        Return Target.GetType().GetMethod(Name, Flags).Invoke(Target, Args)
    End Function

    ''' <summary>Writes a grey .bmp of the given depth (8 or 24): level 200 with a level-50 square
    ''' covering x1..x2-1, y1..y2-1.</summary>
    Public Shared Sub MakeImage(Path As String, Width As Integer, Height As Integer, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, Optional Depth As Integer = 8)
        Dim Format = If(Depth = 8, Imaging.PixelFormat.Format8bppIndexed, Imaging.PixelFormat.Format24bppRgb)
        Using Bmp As New Bitmap(Width, Height, Format)
            If Depth = 8 Then
                Dim Palette = Bmp.Palette
                For i = 0 To 255
                    Palette.Entries(i) = Color.FromArgb(i, i, i)
                Next
                Bmp.Palette = Palette
            End If
            Dim Data = Bmp.LockBits(New Rectangle(0, 0, Width, Height), Imaging.ImageLockMode.WriteOnly, Format)
            Dim Bytes(Data.Stride * Height - 1) As Byte
            For y = 0 To Height - 1
                For x = 0 To Width * Depth \ 8 - 1
                    Dim px = x * 8 \ Depth
                    Bytes(y * Data.Stride + x) = If(px >= x1 And px < x2 And y >= y1 And y < y2, CByte(50), CByte(200))
                Next
            Next
            Runtime.InteropServices.Marshal.Copy(Bytes, 0, Data.Scan0, Bytes.Length)
            Bmp.UnlockBits(Data)
            Bmp.Save(Path, Imaging.ImageFormat.Bmp)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
        For Each Open In Application.OpenForms.Cast(Of Form).ToList()
            Open.Close()
        Next
    End Sub
End Class
