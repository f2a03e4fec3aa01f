''' <summary>
''' Drives frmMain as its user does, on a 512x480 image whose dark square covers x 150..349 and
''' y 180..289. The default search box is 60..480 x 160..310 with its centre at (270, 235).
''' </summary>
Public Class FrmMainTests
    Implements IDisposable

    Private ReadOnly Ui As New Driver
    ''' <summary>
    ''' Each test instance gets a fresh directory named by a new GUID; Dispose deletes it, so files
    ''' a test writes cannot leak into another test.
    ''' </summary>
    Private ReadOnly Dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>
    ''' Every file a test creates goes through here, so all of it sits under Dir and is removed with
    ''' it.
    ''' </summary>
    Private Function File(Name As String) As String
        Return IO.Path.Combine(Dir, Name)
    End Function

    ''' <summary>Starts frmMain: accepts the licence and gives a camera config naming Frame, or none.
    ''' Opening sees the form before it loads.</summary>
    Private Function Start(Optional Frame As String = Nothing, Optional Opening As Action(Of boxedge.frmMain) = Nothing) As boxedge.frmMain
        ' An empty Conf is still typed into the config dialog, which is how a start without a
        ' camera is produced.
        Dim Conf = ""
        If Frame IsNot Nothing Then
            Conf = File("cam.txt")
            IO.File.WriteAllText(Conf, "Image=" & Frame & vbLf)
        End If
        ' Dialog answers are queued before frmMain exists: first the licence's btnYes, then the
        ' config path confirmed with btnOK.
        Ui.Answer(Driver.Click("btnYes"), Driver.Fill("btnOK", "txtVideoConfFilePath", Conf))
        Dim Main As New boxedge.frmMain
        If Opening IsNot Nothing Then Opening(Main)
        ' Any message raised while the form loads, such as a failed camera open, is already in
        ' Ui.Messages when Start returns.
        Main.Show()
        Return Main
    End Function

    Private Function Square(Optional Name As String = "square.bmp", Optional Depth As Integer = 8) As String
        ' The corner arguments are exclusive ends, giving the dark square 150..349 x 180..289 on a
        ' 512x480 image; tests read 50 inside it and 200 outside.
        Driver.MakeImage(File(Name), 512, 480, 150, 180, 350, 290, Depth)
        Return File(Name)
    End Function

    ''' <summary>
    ''' Controls and private fields are reached by name, so renaming a member of frmMain breaks
    ''' these tests at run time rather than at compile time.
    ''' </summary>
    Private Shared Function Ctl(Main As boxedge.frmMain, Name As String) As Object
        Return Driver.Member(Main, Name)
    End Function

    Private Shared Function Pixels(Main As boxedge.frmMain) As Byte()
        ' Tests index this buffer as y * width + x, so (200, 235) on a 512-wide image is 235 * 512
        ' + 200 = 120520.
        Return CType(Driver.Member(Ctl(Main, "AxFvxImage1"), "Pixels"), Byte())
    End Function

    ''' <summary>The display's overlay: "kind x1,y1 x2,y2 colour", kind 0 box, 1 line, 2 edge cross.</summary>
    Private Shared Function Figures(Main As boxedge.frmMain) As List(Of String)
        ' Figures come back in drawing order, so item 0 is the search box; Color.Name yields hex
        ' ARGB such as ff808080 for unnamed colours.
        Dim Items = CType(Driver.Member(Ctl(Main, "AxFvxDisplayEx1"), "m_Figures"), IEnumerable)
        Return Items.Cast(Of Object).Select(Function(i) String.Format("{0} {1},{2} {3},{4} {5}",
            Driver.Member(i, "Kind"), Driver.Member(i, "X1"), Driver.Member(i, "Y1"), Driver.Member(i, "X2"), Driver.Member(i, "Y2"), CType(Driver.Member(i, "Color"), Color).Name)).ToList()
    End Function

    Private Shared Sub Press(Main As boxedge.frmMain, Name As String)
        CType(Ctl(Main, Name), Button).PerformClick()
    End Sub

    Private Shared Sub SetText(Main As boxedge.frmMain, Name As String, Text As String)
        CType(Ctl(Main, Name), Control).Text = Text
    End Sub

    <Fact>
    Public Sub StartWithCameraGrabsAFirstFrameAndShowsTheBoxAndLines()
        Dim Main = Start(Square())
        Assert.True(CType(Ctl(Main, "btnGrab"), Button).Enabled)
        ' A frame is grabbed during start-up: (200, 235) lies inside the square and reads 50.
        Assert.Equal(50, Pixels(Main)(235 * 512 + 200))
        Dim Shown = Figures(Main)
        Assert.Equal("0 60,160 480,310 ff808080", Shown(0))
        Assert.Contains("1 270,195 480,195 ff80ff80", Shown)
        ' x 170 is 270 - 10 * 10, the outermost of 21 lines.
        Assert.Contains("1 170,235 170,160 ff80ffff", Shown)
        ' One box, plus two halves for each of the 9 and the 21 lines, gives 61.
        Assert.Equal(1 + 9 * 2 + 21 * 2, Shown.Count)
    End Sub

    <Fact>
    Public Sub StartWithoutConfigUsesImageFilesOnly()
        Dim Main = Start()
        Assert.False(CType(Ctl(Main, "btnGrab"), Button).Enabled)
        Assert.Equal("0 60,160 480,310 ff808080", Figures(Main)(0))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub StartWithFailingCameraWarnsAndGoesOnWithImageFiles()
        Dim Main = Start(File("missing.bmp"))
        ' A missing frame file makes the camera open fail with 2002; StartsWith lets further text
        ' follow the code.
        Assert.StartsWith("キャプチャボードのオープンに失敗しました｡ ErrCode = 2002", Ui.Messages.Single())
        Assert.False(CType(Ctl(Main, "btnGrab"), Button).Enabled)
        Assert.Equal("0 60,160 480,310 ff808080", Figures(Main)(0))
    End Sub

    <Fact>
    Public Sub RefusingTheLicenceEndsTheProgram()
        ' Refusing the licence ends the process, so the program runs in its own mono process
        ' rather than inside the test host.
        Dim Program = Diagnostics.Process.Start("mono", """" & GetType(boxedge.frmMain).Assembly.Location & """")
        Dim Deadline = Now.AddSeconds(30)
        ' Polls xdotool for up to 30 seconds until any visible window appears; the extra 500 ms
        ' lets the licence dialog take focus before Escape is sent.
        Do Until Now > Deadline OrElse Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", "search --onlyvisible --name .") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd().Length > 0
            Threading.Thread.Sleep(200)
        Loop
        Threading.Thread.Sleep(500)
        Diagnostics.Process.Start("xdotool", "key Escape").WaitForExit()
        ' The program must exit within 15 seconds with exit code 0.
        Assert.True(Program.WaitForExit(15000))
        Assert.Equal(0, Program.ExitCode)
    End Sub

    <Fact>
    Public Sub GrabShowsTheCamerasNewFrameOrReportsAnUnreadableOne()
        Dim Frame = Square()
        Dim Main = Start(Frame)
        ' Removing the frame file makes the next grab fail with 2002.
        IO.File.Delete(Frame)
        Press(Main, "btnGrab")
        Assert.Equal("ビデオの取込に失敗しました｡ErrCode=2002", Ui.Messages.Single())

        ' The replacement frame is 320x240, so the next grab must adopt the new width: pixel 0
        ' lies in the 10x10 square (50), and (200, 235) lies outside it (200).
        Driver.MakeImage(Frame, 320, 240, 0, 0, 10, 10)
        Press(Main, "btnGrab")
        Assert.Equal(320, Driver.Member(Ctl(Main, "AxFvxImage1"), "ImageWidth"))
        Assert.Equal(50, Pixels(Main)(0))
        Assert.Equal(200, Pixels(Main)(235 * 320 + 200))
    End Sub

    <Fact>
    Public Sub LoadImageShowsAGreyFileAndForcesOthersTo8BitMono()
        Dim Main = Start()
        Ui.Answer(Driver.Choose(Square()))
        Press(Main, "btnLoadImage")
        Assert.Equal(50, Pixels(Main)(235 * 512 + 200))
        Assert.Empty(Ui.Messages)

        ' A 24-bit file draws a warning but is still read into the 8-bit 512x480 buffer: (0, 0)
        ' comes from the file's dark corner (50), and (511, 479), past its 300x200 area, reads 0.
        Driver.MakeImage(File("colour.bmp"), 300, 200, 0, 0, 10, 10, 24)
        Ui.Answer(Driver.Choose(File("colour.bmp")))
        Press(Main, "btnLoadImage")
        Assert.Equal("8bitグレイの画像ではありません", Ui.Messages.Single())
        Dim Image = Ctl(Main, "AxFvxImage1")
        Assert.Equal(New Object() {8, 512, 480}, New Object() {Driver.Member(Image, "BitPerPixel"), Driver.Member(Image, "ImageWidth"), Driver.Member(Image, "ImageHeight")})
        Assert.Equal(50, Pixels(Main)(0))
        Assert.Equal(0, Pixels(Main)(479 * 512 + 511))

        IO.File.WriteAllText(File("bad.bmp"), "not an image")
        Ui.Answer(Driver.Choose(File("bad.bmp")))
        Press(Main, "btnLoadImage")
        ' The unreadable file adds a second message with code 3001.
        Assert.Equal("読込みに失敗しました。(ErrCode=3001)", Ui.Messages(1))

        ' A cancelled file dialog leaves the image and the message count unchanged.
        Ui.Answer(Driver.Choose(Nothing))
        Press(Main, "btnLoadImage")
        Assert.Equal(2, Ui.Messages.Count)
    End Sub

    <Fact>
    Public Sub SaveImageWritesAn8BitGreyBitmapOrReportsTheFailure()
        Dim Main = Start(Square())
        Ui.Answer(Driver.Choose(File("saved.bmp")))
        Press(Main, "btnSaveImage")
        Using Saved As New Bitmap(File("saved.bmp"))
            Assert.Equal(Imaging.PixelFormat.Format8bppIndexed, Saved.PixelFormat)
            ' GetPixel on an 8bpp indexed bitmap goes through its palette, so grey 50 inside the
            ' square and 200 outside show that the palette is greyscale.
            Assert.Equal(Color.FromArgb(50, 50, 50), Saved.GetPixel(200, 235))
            Assert.Equal(Color.FromArgb(200, 200, 200), Saved.GetPixel(100, 235))
        End Using
        IO.File.Delete(File("saved.bmp"))
        Ui.Answer(Driver.Choose(Nothing))
        Press(Main, "btnSaveImage")
        Assert.False(IO.File.Exists(File("saved.bmp")))

        ' Writing under /proc fails, which produces the 3002 message.
        Ui.Answer(Driver.Choose("/proc/saved.bmp"))
        Press(Main, "btnSaveImage")
        Assert.Equal("保存に失敗しました。(ErrCode=3002)", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub SetSearchBoxSwapsReversedCornersAndCancelKeepsTheBox()
        Dim Main = Start(Square())
        ' Corners are entered reversed (xs 400 > xe 100); the box is stored as 100..400 x
        ' 200..300, and the cross resets to its centre (250, 250).
        Ui.Answer(Driver.Fill("OK", "xs", 400, "ys", 300, "xe", 100, "ye", 200))
        Press(Main, "btnSetScanWnd")
        Assert.Equal("0 100,200 400,300 ff808080", Figures(Main)(0))
        Assert.Contains("1 250,250 400,250 ff80ff80", Figures(Main))

        ' After the cross is moved and the dialog cancelled, the overlay still shows the earlier
        ' box and the line from (250, 250).
        Driver.Invoke(Main, "MoveCenter", 120, 210)
        Ui.Answer(Driver.Fill("Cancel", "xs", 0))
        Press(Main, "btnSetScanWnd")
        Assert.Equal("0 100,200 400,300 ff808080", Figures(Main)(0))
        Assert.Contains("1 250,250 400,250 ff80ff80", Figures(Main))
    End Sub

    <Fact>
    Public Sub ApplyRedrawsGoodValuesAndHidesTheLinesOnABadOne()
        Dim Main = Start()
        ' An even count of 2 is raised to the odd 3, giving 1 + 3 * 2 + 1 * 2 = 9 figures.
        SetText(Main, "txtHLineNum", "2")
        SetText(Main, "txtVLineNum", "1")
        Press(Main, "btnApplyChanges")
        Assert.Equal("3", CType(Ctl(Main, "txtHLineNum"), TextBox).Text)
        Assert.Equal(1 + 3 * 2 + 1 * 2, Figures(Main).Count)

        ' A pitch of 0 is rejected; the message ends in vbCrLf, and the overlay is left empty.
        SetText(Main, "txtVPitch", "0")
        Press(Main, "btnApplyChanges")
        Assert.Equal("縦ピッチは1以上の数を入力してください" & vbCrLf, Ui.Messages.Single())
        Assert.Empty(Figures(Main))
    End Sub

    <Fact>
    Public Sub LeftClickOrDragMovesTheCrossInsideTheBox()
        Dim Main = Start()
        Dim Display = Ctl(Main, "AxFvxDisplayEx1")
        ' A left press inside the box moves the cross there, so the right half of the horizontal
        ' line starts at (300, 200).
        Driver.Invoke(Display, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 300, 200, 0))
        Assert.Contains("1 300,200 480,200 ff80ff80", Figures(Main))
        ' Dragging to (500, 5) clamps the cross to the box corner (480, 160).
        Driver.Invoke(Display, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 500, 5, 0))
        Assert.Contains("1 480,160 480,310 ffffff80", Figures(Main))
        ' Moving with no button held, or pressing the right button, leaves the cross where it was.
        Driver.Invoke(Display, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 10, 400, 0))
        Driver.Invoke(Display, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 10, 400, 0))
        Assert.Contains("1 480,160 480,310 ffffff80", Figures(Main))
        ' MoveCenter clamps (10, 400) to (60, 310).
        Driver.Invoke(Main, "MoveCenter", 10, 400)
        Assert.Contains("1 60,310 60,160 ff80ffff", Figures(Main))
    End Sub

    <Fact>
    Public Sub ExecuteDrawsTheEdgesFoundFromTheCrossOutwardAndTheTime()
        Dim Main = Start(Square())
        Press(Main, "btnExecute")
        Dim Found = Figures(Main)
        ' Edges fall between pixels, so the square's right side lies between 349 and 350, at
        ' 349.5; only edge figures remain, with no box or lines.
        Assert.Contains("2 349.5,195 0,0 ff0000ff", Found)
        Assert.Contains("2 149.5,275 0,0 ff0000ff", Found)
        Assert.Contains("2 170,289.5 0,0 ff0000ff", Found)
        Assert.Contains("2 340,179.5 0,0 ff0000ff", Found)
        Assert.Equal(9 * 2 + 18 * 2, Found.Count)
        ' The elapsed time is shown as a whole number or with up to two decimals, followed by ms.
        Assert.Matches("^\d+(\.\d{1,2})?ms$", CType(Ctl(Main, "txtInfo"), TextBox).Text)
    End Sub

    <Fact>
    Public Sub ExecuteShowsTheEdgeErrorWhenALineLeavesTheImage()
        Dim Main = Start()
        Driver.MakeImage(File("small.bmp"), 300, 200, 0, 0, 10, 10)
        Ui.Answer(Driver.Choose(File("small.bmp")))
        Press(Main, "btnLoadImage")
        Press(Main, "btnExecute")
        ' The default box reaches x 480 and y 310, beyond a 300x200 image, so the edge search
        ' reports a parameter error.
        Assert.Equal("パラメータが違います｡", Ui.Messages.Single())
    End Sub

    <Theory>
    <InlineData(0, 38)>
    <InlineData(1, 0)>
    <InlineData(2, 38)>
    Public Sub TheObjectColourChoosesTheEdgePolarity(Colour As Integer, Edges As Integer)
        Dim Main = Start(Square())
        SetText(Main, "txtHLineNum", "1")
        CType(Ctl(Main, "cmbColor"), ComboBox).SelectedIndex = Colour
        Press(Main, "btnExecute")
        ' With one horizontal line, 38 = 1 * 2 + 18 * 2 edges; colour 1 finds none on this
        ' dark-on-light square.
        Assert.Equal(Edges, Figures(Main).Count)
    End Sub

    <Fact>
    Public Sub NumberFieldsTakeOnlyDigitsAndBackspace()
        Dim Main = Start()
        For Each Key In {"5"c, ControlChars.Back, "a"c, "-"c}
            Dim Press As New KeyPressEventArgs(Key)
            Driver.Invoke(Ctl(Main, "txtThreshold"), "OnKeyPress", Press)
            ' A key is rejected (Handled = True) unless it is a digit or backspace.
            Assert.Equal(Not (Char.IsDigit(Key) Or Key = ControlChars.Back), Press.Handled)
        Next
    End Sub

    <Fact>
    Public Sub ResizingTheWindowResizesTheDisplay()
        Dim Main = Start()
        Main.Size = New Size(1000, 700)
        Dim Display = CType(Ctl(Main, "AxFvxDisplayEx1"), Control)
        ' The display keeps a margin of 20 pixels on the right and 55 at the bottom of the form's
        ' size.
        Assert.Equal(New Size(1000 - Display.Left - 20, 700 - Display.Top - 55), Display.Size)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ClosingTheWindowClosesTheCamera(FirstGrabFails As Boolean)
        Dim Frame = Square()
        ' With FirstGrabFails the frame goes once the camera has read it on opening, before the first grab.
        Dim Main = Start(Frame, Sub(Opening)
                                    Dim Opened = Ctl(Opening, "AxFvxVideo1")
                                    If FirstGrabFails Then Call New Threading.Thread(Sub()
                                                                                         ' Waits until the camera has read the frame's width,
                                                                                         ' so opening succeeds and only the first grab fails.
                                                                                         Threading.SpinWait.SpinUntil(Function() CInt(Driver.Member(Opened, "m_Width")) > 0)
                                                                                         IO.File.Delete(Frame)
                                                                                     End Sub).Start()
                                End Sub)
        Assert.Equal(If(FirstGrabFails, 1, 0), Ui.Messages.Count)
        Dim Video = Ctl(Main, "AxFvxVideo1")
        Main.Close()
        ' Once the form is closed, the camera object throws on use, which shows it was closed.
        Assert.ThrowsAny(Of Exception)(Sub() Driver.Invoke(Video, "ChangeImageSize", Ctl(Main, "AxFvxImage1")))
    End Sub

    <Theory>
    <InlineData("-1", "9", "10", "10", "40", "0", -1, "横本数は0以上の奇数を入力してください")>
    <InlineData("9", "x", "10", "10", "40", "0", -1, "縦本数は0以上の奇数を入力してください")>
    <InlineData("9", "21", "0", "10", "40", "0", -1, "横ピッチは1以上の数を入力してください")>
    <InlineData("9", "21", "10", "10", "201", "0", -1, "閾値は 0～200 の間で設定してください")>
    <InlineData("9", "21", "10", "10", "40", "-1", -1, "片幅は0以上で設定してください")>
    <InlineData("0", "4", "1", "1", "0", "0", 0, "")>
    Public Sub ApplyChangesChecksEachField(HNum As String, VNum As String, HPitch As String, VPitch As String, Thresh As String, Width As String, Result As Integer, Message As String)
        Dim Main = Start()
        Dim Fields = {"txtHLineNum", "txtVLineNum", "txtHPitch", "txtVPitch", "txtThreshold", "txtLineWidth"}
        Dim Values = {HNum, VNum, HPitch, VPitch, Thresh, Width}
        For i = 0 To 5
            SetText(Main, Fields(i), Values(i))
        Next
        ' ApplyChanges returns -1 when it rejects a field and 0 on success.
        Assert.Equal(Result, Driver.Invoke(Main, "ApplyChanges"))
        ' TrimEnd drops the vbCrLf that ends each message.
        Assert.Equal(Message, String.Join("", Ui.Messages).TrimEnd())
        ' The all-valid row stores 0 as 1 and 4 as 5, matching the rise to the next odd count seen
        ' in the Apply test.
        If Result = 0 Then Assert.Equal(New Object() {1, 5}, New Object() {Driver.Member(Main, "m_intHLineNum"), Driver.Member(Main, "m_intVLineNum")})
    End Sub

    <Theory>
    <InlineData(0, "エラー無し")>
    <InlineData(4005, "パラメータが違います｡")>
    <InlineData(4006, "引数の型が違います｡")>
    <InlineData(4007, "引数にNULLが指定されています｡")>
    <InlineData(4013, "処理領域が指定されていません｡")>
    <InlineData(1, "不明なエラーです。")>
    Public Sub GetEdgeErrMesgNamesTheEdgeErrors(Code As Integer, Text As String)
        ' Codes outside the named set, such as 1, fall back to the generic text.
        Assert.Equal(Text, New boxedge.frmMain().GetEdgeErrMesg(Code))
    End Sub

    ''' <summary>
    ''' Runs after each test, closing the driver and deleting everything under Dir.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Dispose()
        IO.Directory.Delete(Dir, True)
    End Sub
End Class
