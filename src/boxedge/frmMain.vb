' Runs a box-edge measurement tool on a form. It loads an image from a capture board or a bitmap
' file, lays a cross of horizontal and vertical scan lines inside a search rectangle, and runs the
' edge component along each line, drawing every first hit on the display overlay. The rectangle,
' the cross centre, the line counts and the pitches live in form fields. The load handler, the
' mouse handlers, the ROI dialog and the settings button update them. ApplyChanges validates the
' text boxes into those fields and must succeed before DrawScanLines or btnExecute_Click use them.
Imports FVDATASLib
Imports FVXCOMIMAGELib
Imports FVXCOMEDGELib
Imports AxFVXCOMDISPLAYEXLib
Imports System.Threading
Imports System.IO

Namespace boxedge
Public Class frmMain

    '変数宣言
    Private m_blnVideoOpened As Boolean                    'ビデオが開かれているかのフラグ
    Private m_strVideoConfFilePath As String               'ビデオコンフィグファイルパス格納用
    Private m_strDirectory As String                       'カレントディレクトリパス格納用
    ''' <summary>
    ''' Search rectangle in image coordinates. DrawScanLines, btnExecute_Click and MoveCenter all
    ''' read it; btnSetScanWnd_Click keeps xs ≤ xe and ys ≤ ye, which the containment checks on scan
    ''' lines rely on.
    ''' </summary>
    Private m_EdgeScanBox As FvRectangle = New FvRectangleClass          'エッジ計測の検索枠
    ''' <summary>
    ''' The cross centre is kept inside the search rectangle by MoveCenter and reset to the
    ''' rectangle midpoint on load and after the ROI dialog.
    ''' </summary>
    Private m_intCenterX As Integer           '十字検出線中央のX座標
    Private m_intCenterY As Integer           '十字検出線中央のY座標
    ''' <summary>
    ''' ApplyChanges keeps both line counts odd, so each cross has one line through the centre and
    ''' the same number on each side.
    ''' </summary>
    Private m_intVLineNum As Integer          '縦検出線の本数
    Private m_intHLineNum As Integer          '横検出線の本数
    ''' <summary>
    ''' ApplyChanges only accepts pitches of 1 or more.
    ''' </summary>
    Private m_intVPitch As Integer             '縦検出線のピッチ[Pixel]
    Private m_intHPitch As Integer             '横検出線のピッチ[Pixel]
    ''' <summary>
    ''' Asks for the licence first and ends the application unless it returns Yes. It then
    ''' optionally opens the capture board and grabs one frame, and finally shows the display, sets
    ''' the default search box and draws the scan lines.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ErrCode As Integer
        Dim frmVideoConf As New frmSelectVideoConfFile
        Dim frmInstall As New frmLicence

        cmbColor.Items.Add("黒")
        cmbColor.Items.Add("白")
        cmbColor.Items.Add("無指定")
        ' Index 2 is the no-colour entry, which ApplyChanges maps to EDGE_COLOR_NONE.
        cmbColor.SelectedIndex = 2

        m_blnVideoOpened = False
        btnGrab.Enabled = False

        m_strDirectory = System.IO.Directory.GetCurrentDirectory()

        'ライセンスの確認
        If frmInstall.ShowDialog() = Windows.Forms.DialogResult.Yes Then

            'ビデオ初期化
            m_strVideoConfFilePath = ""

            If frmVideoConf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                m_strVideoConfFilePath = frmVideoConf.strVideoConfFilePath
            End If

            ' Length is used as a Boolean, so any non-zero length counts as true. An empty path,
            ' from a cancelled dialog, skips the video setup and leaves btnGrab disabled.
            If m_strVideoConfFilePath.Length Then

                AxFvxVideo1.VideoConfFile = m_strVideoConfFilePath

                'キャプチャボードをオープンする。
                '（オープンに失敗して場合、例外エラーがキャッチされる）
                Try
                    AxFvxVideo1.OpenDevice()
                Catch ex As Exception
                    AxFvxVideo1.GetErrReport(ErrCode)
                    MsgBox("キャプチャボードのオープンに失敗しました｡ ErrCode = " + ErrCode.ToString() + Chr(13) & Chr(10) & _
                            "画像ファイルのみの利用になります。", _
                           MsgBoxStyle.Exclamation, _
                           "エラー")
                    ' Jumping to ShowDisplay skips enabling btnGrab, so the form still works with
                    ' image files only.
                    GoTo ShowDisplay
                End Try
                ' Set once the device opens, so FormClosed closes it even when the first grab fails.
                m_blnVideoOpened = True

                'ビデオカメラが準備できるまでちょっと待つ
                Call Thread.Sleep(350)

                'キャプチャボードのキャプチャ画像サイズに画像コンポーネントのサイズを合わせる
                AxFvxVideo1.ChangeImageSize(AxFvxImage1.GetOcx())

                'キャプチャボードのキャプチャバッファから画像を取り込む
                Try
                    AxFvxVideo1.GrabSync(AxFvxImage1.GetOcx())
                Catch ex As Exception
                    AxFvxVideo1.GetErrReport(ErrCode)
                    MsgBox("ビデオの取込に失敗しました｡ ErrCode = " + ErrCode.ToString() + Chr(13) & Chr(10) & _
                           "画像ファイルのみの利用になります。", _
                           MsgBoxStyle.Exclamation, _
                           "エラー")
                    GoTo ShowDisplay
                End Try
                btnGrab.Enabled = True

            End If
        Else
            End
        End If
ShowDisplay:
        ' The display is created and drawn on every path through the load, including after video
        ' failures, so the scan-line drawing below always has a surface.
        AxFvxDisplayEx1.CreateDisplay()
        AxFvxDisplayEx1.DrawImage(AxFvxImage1.GetOcx())

        '検索枠設定
        m_EdgeScanBox.xs = 60
        m_EdgeScanBox.ys = 160
        m_EdgeScanBox.xe = 480
        m_EdgeScanBox.ye = 310
        ' The midpoint is computed with floating division and rounded on assignment to Integer.
        ' For the default box, (60+480)/2 = 270 and (160+310)/2 = 235.
        m_intCenterX = (m_EdgeScanBox.xs + m_EdgeScanBox.xe) / 2
        m_intCenterY = (m_EdgeScanBox.ys + m_EdgeScanBox.ye) / 2

        '初期設定
        Call ApplyChanges()
        '検出線描画
        Call DrawScanLines()

    End Sub

    ''' <summary>
    ''' Only resizes in Normal or Maximized state, so a minimized form never produces a negative
    ''' size. The 20 and 55 pixel margins keep the display inside the form's client area.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim gotSize As System.Drawing.Size
        If Me.WindowState = FormWindowState.Normal _
        Or Me.WindowState = FormWindowState.Maximized Then
            gotSize = New System.Drawing.Size
            gotSize.Width = Me.Width - AxFvxDisplayEx1.Left - 20
            gotSize.Height = Me.Height - AxFvxDisplayEx1.Top - 55
            AxFvxDisplayEx1.Size = gotSize
        End If

    End Sub

    ''' <summary>
    ''' Checks the flag so the device is closed only when OpenDevice succeeded.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'ビデオが開かれているならビデオを閉じる
        If m_blnVideoOpened Then
            AxFvxVideo1.CloseDevice()
        End If
    End Sub

    ''' <summary>
    ''' Resizes the image to the capture size before each grab, so GrabSync writes into a matching
    ''' buffer. On failure the previous image stays on screen.
    ''' </summary>
    Private Sub btnGrab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrab.Click
        Dim ErrCode As Integer

        'キャプチャボードのキャプチャ画像サイズに画像コンポーネントのサイズを合わせる
        AxFvxVideo1.ChangeImageSize(AxFvxImage1.GetOcx())

        'キャプチャボードのキャプチャバッファから画像を取り込む
        Try
            AxFvxVideo1.GrabSync(AxFvxImage1.GetOcx())
        Catch ex As Exception
            AxFvxVideo1.GetErrReport(ErrCode)
            MsgBox("ビデオの取込に失敗しました｡ErrCode=" + ErrCode.ToString(), _
                    MsgBoxStyle.Exclamation, _
                    "エラー")
            Exit Sub
        End Try

        '画像表示
        AxFvxDisplayEx1.DrawImage(AxFvxImage1.GetOcx())

    End Sub

    ''' <summary>
    ''' Loads a bitmap into the shared image component. The edge tool works on 8-bit mono images, so
    ''' other formats are reported and the image is then reset.
    ''' </summary>
    Private Sub btnLoadImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadImage.Click
        Dim ErrCode As Integer

        OpenFileDialog1.InitialDirectory = m_strDirectory
        OpenFileDialog1.Filter = "bitmap file(*.bmp)|*.bmp"
        OpenFileDialog1.DefaultExt = "*.bmp"
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        If OpenFileDialog1.FileName.Length > 0 Then
            AxFvxFileAccess1.FilePath = OpenFileDialog1.FileName

            Try
                AxFvxFileAccess1.LoadBitmap((AxFvxImage1.GetOcx()))
            Catch ex As Exception
                AxFvxFileAccess1.GetErrReport(ErrCode)
                MsgBox("読込みに失敗しました。(ErrCode=" & ErrCode.ToString() & ")", vbExclamation, "読み込み失敗")
                Exit Sub
            End Try

            '8bitモノクロ画像かどうか調べる
            If AxFvxImage1.BitPerPixel <> 8 Or AxFvxImage1.ImageType <> FVXIMAGE_IMAGE_TYPE.FVXIMAGE_IMAGE_TYPE_MONO Then
                MsgBox("8bitグレイの画像ではありません")
                ' After the warning, the image component is reconfigured to 8-bit mono at 512 by
                ' 480, and that image is what gets drawn below.
                AxFvxImage1.BitPerPixel = 8
                AxFvxImage1.ImageType = FVXIMAGE_IMAGE_TYPE.FVXIMAGE_IMAGE_TYPE_MONO
                AxFvxImage1.ImageWidth = 512
                AxFvxImage1.ImageHeight = 480
            End If

            '画像表示
            AxFvxDisplayEx1.DrawImage(AxFvxImage1.GetOcx())


        End If

    End Sub

    ''' <summary>
    ''' Saves whatever the image component currently holds. A failure only shows the component's
    ''' error code.
    ''' </summary>
    Private Sub btnSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveImage.Click
        Dim ErrCode As Integer

        SaveFileDialog1.InitialDirectory = m_strDirectory

        SaveFileDialog1.Filter = "bitmap file(*.bmp)|*.bmp"
        SaveFileDialog1.DefaultExt = "*.bmp"
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        If SaveFileDialog1.FileName.Length > 0 Then
            AxFvxFileAccess1.FilePath = SaveFileDialog1.FileName
            Try
                AxFvxFileAccess1.SaveBitmap((AxFvxImage1.GetOcx()))
            Catch ex As Exception
                AxFvxFileAccess1.GetErrReport(ErrCode)
                MsgBox("保存に失敗しました。(ErrCode=" & ErrCode.ToString() & ")", vbExclamation, "保存失敗")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' With button value 1 held, a click and a drag both move the cross centre to the pointer.
    ''' </summary>
    Private Sub AxFvxDisplayEx1_MouseDownEvent(ByVal sender As Object, ByVal e As AxFVXCOMDISPLAYEXLib._IFvxDisplayExEvents_MouseDownEvent) Handles AxFvxDisplayEx1.MouseDownEvent
        If e.button = 1 Then
            MoveCenter(e.x, e.y)
        End If
    End Sub

    Private Sub AxFvxDisplayEx1_MouseMoveEvent(ByVal sender As Object, ByVal e As AxFVXCOMDISPLAYEXLib._IFvxDisplayExEvents_MouseMoveEvent) Handles AxFvxDisplayEx1.MouseMoveEvent
        If e.button = 1 Then
            MoveCenter(e.x, e.y)
        End If
    End Sub

    ''' <summary>
    ''' Clamps the point into the search rectangle before storing it. With the default box, a click
    ''' at (20, 400) becomes (60, 310). The overlay is cleared first, so only one cross is ever
    ''' shown.
    ''' </summary>
    Private Sub MoveCenter(ByVal X As Integer, ByVal Y As Integer)

        If X < m_EdgeScanBox.xs Then X = m_EdgeScanBox.xs
        If Y < m_EdgeScanBox.ys Then Y = m_EdgeScanBox.ys
        If m_EdgeScanBox.xe < X Then X = m_EdgeScanBox.xe
        If m_EdgeScanBox.ye < Y Then Y = m_EdgeScanBox.ye

        m_intCenterX = X
        m_intCenterY = Y

        AxFvxDisplayEx1.ClearOverlay()
        Call DrawScanLines()

    End Sub

    ''' <summary>
    ''' Clears the overlay before validating, so invalid settings leave the display empty instead of
    ''' showing lines from the old values.
    ''' </summary>
    Private Sub btnApplyChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyChanges.Click

        AxFvxDisplayEx1.ClearOverlay()
        If (ApplyChanges() = 0) Then
            '検出線描画
            Call DrawScanLines()
        End If

    End Sub

    ''' <summary>
    ''' Opens the ROI dialog seeded with the current box. The new rectangle is only taken when the
    ''' dialog returns 1 and reports a valid rectangle.
    ''' </summary>
    Private Sub btnSetScanWnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetScanWnd.Click
        Dim Result As Integer
        Dim PosBuff As Double

        '前回の検索枠
        AxFvxROI1.SetRectangle(m_EdgeScanBox)

        '検索枠指定ダイアログのみ起動
        AxFvxROI1.UsePoint = False
        AxFvxROI1.UseRectangle = True

        'ROIの作成
        AxFvxROI1.MakeROIDialog(AxFvxImage1.GetOcx(), Result)

        '検索枠をROIから読込
        If Result = 1 And AxFvxROI1.CheckRectangle = 1 Then
            ' The dialog can return corners in drag order, so the coordinates are swapped into
            ' ascending order. Dragging from (300, 200) to (100, 50) gives xs=100, xe=300, ys=50,
            ' ye=200.
            AxFvxROI1.GetRectangle(m_EdgeScanBox)
            'エッジ検索枠の座標を大小入れ替わっている場合補正する
            If m_EdgeScanBox.xe < m_EdgeScanBox.xs Then
                PosBuff = m_EdgeScanBox.xs
                m_EdgeScanBox.xs = m_EdgeScanBox.xe
                m_EdgeScanBox.xe = PosBuff
            End If
            If m_EdgeScanBox.ye < m_EdgeScanBox.ys Then
                PosBuff = m_EdgeScanBox.ys
                m_EdgeScanBox.ys = m_EdgeScanBox.ye
                m_EdgeScanBox.ye = PosBuff
            End If
        End If

        ' The centre is reset to the box midpoint even when the dialog is cancelled, so any
        ' earlier mouse placement is discarded.
        m_intCenterX = (m_EdgeScanBox.xs + m_EdgeScanBox.xe) / 2
        m_intCenterY = (m_EdgeScanBox.ys + m_EdgeScanBox.ye) / 2

        AxFvxDisplayEx1.ClearOverlay()
        '検出線描画
        Call DrawScanLines()

    End Sub

    ''' <summary>
    ''' Re-validates the settings, then times all edge scans with the performance counter and shows
    ''' the elapsed time. Any exception from the edge calls stops the remaining scans.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Dim ExecTime As Double
        Dim ScanLine As New FvLineSegmentClass       'ライン情報
        Dim posX As Integer
        Dim posY As Integer
        Dim hLineNu_2 As Integer    ' 横本数　/2
        Dim vLineNu_2 As Integer    ' 縦本数　/2

        Dim Result As Integer
        Dim ErrCode2 As Integer
        Dim EdgeResult As New FvEdgeResultClass

        '検出線クリア
        AxFvxDisplayEx1.ClearOverlay()

        ' Scanning stops here on invalid settings; ApplyChanges has already shown the messages.
        If (ApplyChanges() <> 0) Then Exit Sub

        ' Edge results are drawn in blue, which sets them apart from the grey box and the coloured
        ' scan lines.
        AxFvxDisplayEx1.PenColor = Color.FromArgb(0, 0, 255)

        'CounterIDを0に指定
        AxFvxPerformanceCounter1.StartCount()

        Try
            '横検出
            ScanLine.xs = m_intCenterX
            ' An odd count n gives offsets from -(n-1)/2 to (n-1)/2, which is n lines. With 5
            ' lines and a pitch of 10 around y=235, the rows are 215, 225, 235, 245 and 255.
            hLineNu_2 = (m_intHLineNum \ 2)
            For posY = -hLineNu_2 To hLineNu_2
                ScanLine.xe = m_EdgeScanBox.xe
                ' Rows outside the box's vertical range are skipped, so a centre near an edge can
                ' give fewer than the requested number of lines.
                ScanLine.ys = m_intCenterY + m_intHPitch * posY
                ScanLine.ye = ScanLine.ys
                '有効な検出線位置とする
                If m_EdgeScanBox.ys <= ScanLine.ys And m_EdgeScanBox.ye >= ScanLine.ys Then
                    ' Callback Functionにて結果を通知する
                    AxFvxEdge1.Execute(AxFvxImage1.GetOcx(), ScanLine, Result)
                    ' Only the first result, index 0, is fetched and drawn, even when Result
                    ' reports more.
                    If Result >= 1 Then
                        ' 結果を取得する
                        AxFvxEdge1.GetResult(0, EdgeResult)
                        AxFvxDisplayEx1.DrawData(0, EdgeResult)
                    End If

                    ' The same row is scanned a second time from the centre toward the left edge,
                    ' so each side of the box is searched outward from the cross.
                    ScanLine.xe = m_EdgeScanBox.xs
                    ' Callback Functionにて結果を通知する
                    AxFvxEdge1.Execute(AxFvxImage1.GetOcx(), ScanLine, Result)
                    If Result >= 1 Then
                        ' 結果を取得する
                        AxFvxEdge1.GetResult(0, EdgeResult)
                        AxFvxDisplayEx1.DrawData(0, EdgeResult)
                    End If
                End If
            Next

            '縦検出
            ScanLine.ys = m_intCenterY
            ' Vertical lines use the same offset scheme, with the vertical count and pitch spread
            ' along x.
            vLineNu_2 = (m_intVLineNum \ 2)
            For posX = -vLineNu_2 To vLineNu_2
                ScanLine.xs = m_intCenterX + m_intVPitch * posX
                ScanLine.xe = ScanLine.xs
                ScanLine.ye = m_EdgeScanBox.ye
                '有効な検出線位置とする
                If m_EdgeScanBox.xs <= ScanLine.xs And m_EdgeScanBox.xe >= ScanLine.xs Then
                    ' Callback Functionにて結果を通知する
                    AxFvxEdge1.Execute(AxFvxImage1.GetOcx(), ScanLine, Result)
                    If Result >= 1 Then
                        ' 結果を取得する
                        AxFvxEdge1.GetResult(0, EdgeResult)
                        AxFvxDisplayEx1.DrawData(0, EdgeResult)
                    End If

                    ' Second pass from the centre upward toward the box top, matching the outward
                    ' scheme used for the rows.
                    ScanLine.ye = m_EdgeScanBox.ys
                    ' Callback Functionにて結果を通知する
                    AxFvxEdge1.Execute(AxFvxImage1.GetOcx(), ScanLine, Result)
                    If Result >= 1 Then
                        ' 結果を取得する
                        AxFvxEdge1.GetResult(0, EdgeResult)
                        AxFvxDisplayEx1.DrawData(0, EdgeResult)
                    End If
                End If
            Next

            'CounterIDを0に指定した時の、平均時間を返す
            AxFvxPerformanceCounter1.StopCount(ExecTime)

            ' Shows the counter time with up to two decimals, followed by ms.
            txtInfo.Text = Format$(ExecTime, "0.##ms")
        Catch
            'エラーコードを返す
            AxFvxEdge1.GetErrReport(ErrCode2)
            ' A non-zero code from the edge component is translated by GetEdgeErrMesg; otherwise
            ' the VB Err object describes the exception.
            If (ErrCode2 <> 0) Then
                MsgBox(GetEdgeErrMesg(ErrCode2), vbExclamation, "エラー")
            Else
                MsgBox(Err.Number & " : " & Err.Description, vbExclamation, "エラー")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Draws the search box in grey and then the same scan-line layout that btnExecute_Click scans.
    ''' Each half line gets its own colour: green for right, red for left, yellow for down and cyan
    ''' for up. The bounds checks must match btnExecute_Click so the preview shows exactly the lines
    ''' that get scanned.
    ''' </summary>
    Private Sub DrawScanLines()
        Dim i As Integer
        Dim hLineNu_2 As Integer    ' 横本数　/2
        Dim vLineNu_2 As Integer    ' 縦本数　/2
        Dim ScanLine As New FvLineSegmentClass       'ライン情報

        AxFvxDisplayEx1.PenColor = Color.FromArgb(128, 128, 128)
        ' The callers clear the overlay before calling this, so repeated calls do not stack lines.
        AxFvxDisplayEx1.DrawData(0, m_EdgeScanBox)

        ScanLine.xs = m_intCenterX
        hLineNu_2 = (m_intHLineNum \ 2)
        For i = -hLineNu_2 To hLineNu_2
            ScanLine.ys = m_intCenterY + m_intHPitch * i
            ScanLine.ye = ScanLine.ys
            '横検出線の描画
            If m_EdgeScanBox.ys <= ScanLine.ys And m_EdgeScanBox.ye >= ScanLine.ys Then
                ' Each row is drawn as two segments from the centre, one to each side of the box,
                ' matching the two Execute calls per row.
                ScanLine.xe = m_EdgeScanBox.xe
                AxFvxDisplayEx1.PenColor = Color.FromArgb(128, 255, 128)
                AxFvxDisplayEx1.DrawData(0, ScanLine)

                ScanLine.xe = m_EdgeScanBox.xs
                AxFvxDisplayEx1.PenColor = Color.FromArgb(255, 128, 128)
                AxFvxDisplayEx1.DrawData(0, ScanLine)
            End If
        Next
        ScanLine.ys = m_intCenterY
        vLineNu_2 = (m_intVLineNum \ 2)
        For i = -vLineNu_2 To vLineNu_2
            ScanLine.xs = m_intCenterX + m_intVPitch * i
            ScanLine.xe = ScanLine.xs
            '縦検出線の描画
            If m_EdgeScanBox.xs <= ScanLine.xs And m_EdgeScanBox.xe >= ScanLine.xs Then

                ScanLine.ye = m_EdgeScanBox.ye
                AxFvxDisplayEx1.PenColor = Color.FromArgb(255, 255, 128)
                AxFvxDisplayEx1.DrawData(0, ScanLine)

                ScanLine.ye = m_EdgeScanBox.ys
                AxFvxDisplayEx1.PenColor = Color.FromArgb(128, 255, 255)
                AxFvxDisplayEx1.DrawData(0, ScanLine)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Validates every text box and combo setting. It returns 0 when all are valid and -1
    ''' otherwise. Valid fields are still applied when other fields fail, so the stored values can
    ''' mix old and new settings.
    ''' </summary>
    Private Function ApplyChanges() As Integer
        Dim strErrorMessage As String
        Dim intBuff As Integer
        Dim intRet As Integer

        strErrorMessage = ""
        intRet = 0

        ' TryParse leaves intBuff at 0 on failure, and Or checks both sides. The message is
        ' therefore raised by the TryParse result, not by the range check.
        If (Not Integer.TryParse(txtHLineNum.Text, intBuff)) Or intBuff < 0 Then
            strErrorMessage = strErrorMessage & "横本数は0以上の奇数を入力してください" & Chr(13) & Chr(10)
            intRet = -1
        ElseIf (intBuff Mod 2) = 0 Then
            ' Even counts are bumped to the next odd number and written back to the box. For
            ' example, 4 becomes 5 and 0 becomes 1.
            intBuff = intBuff + 1
            txtHLineNum.Text = intBuff
            m_intHLineNum = intBuff
        Else
            m_intHLineNum = intBuff
        End If

        If (Not Integer.TryParse(txtVLineNum.Text, intBuff)) Or intBuff < 0 Then
            strErrorMessage = strErrorMessage & "縦本数は0以上の奇数を入力してください" & Chr(13) & Chr(10)
            intRet = -1
        ElseIf (intBuff Mod 2) = 0 Then
            intBuff = intBuff + 1
            txtVLineNum.Text = intBuff
            m_intVLineNum = intBuff
        Else
            m_intVLineNum = intBuff
        End If

        ' Pitch errors are collected into the same combined message as the line-count errors.
        If (Not Integer.TryParse(txtHPitch.Text, intBuff)) Or intBuff < 1 Then
            strErrorMessage = strErrorMessage & "横ピッチは1以上の数を入力してください" & Chr(13) & Chr(10)
            intRet = -1
        Else
            m_intHPitch = intBuff
        End If
        If (Not Integer.TryParse(txtVPitch.Text, intBuff)) Or intBuff < 1 Then
            strErrorMessage = strErrorMessage & "縦ピッチは1以上の数を入力してください" & Chr(13) & Chr(10)
            intRet = -1
        Else
            m_intVPitch = intBuff
        End If

        ' Threshold and width errors show their own message box at once, separate from the
        ' combined message at the end.
        If (Not Integer.TryParse(txtThreshold.Text, intBuff)) Or intBuff < 0 Or intBuff > 200 Then
            MsgBox("閾値は 0～200 の間で設定してください", vbExclamation, "エラー")
            intRet = -1
        Else
            AxFvxEdge1.Thresh = intBuff
        End If

        If (Not Integer.TryParse(txtLineWidth.Text, intBuff)) Or intBuff < 0 Then
            MsgBox("片幅は0以上で設定してください", vbExclamation, "エラー")
            intRet = -1
        Else
            AxFvxEdge1.LineWidth = intBuff
        End If

        ' The combo index order is black, white, then none, matching the items added in
        ' frmMain_Load.
        Select Case cmbColor.SelectedIndex
            Case 0          '黒輪郭
                AxFvxEdge1.EdgeColor = EDGE_COLOR_TYPE.EDGE_DARK_COLOR
            Case 1          '白輪郭
                AxFvxEdge1.EdgeColor = EDGE_COLOR_TYPE.EDGE_WHITE_COLOR
            Case 2          '指定なし
                AxFvxEdge1.EdgeColor = EDGE_COLOR_TYPE.EDGE_COLOR_NONE
        End Select

        If (strErrorMessage <> "") Then MsgBox(strErrorMessage, vbExclamation, "エラー")

        ' The return value is set only after all checks, so callers see -1 if any single field
        ' failed.
        ApplyChanges = intRet

    End Function
    ''' <summary>
    ''' Maps the edge component's error codes to messages. Any code not listed falls to the generic
    ''' unknown-error text.
    ''' </summary>
    Function GetEdgeErrMesg(ByVal intErr As Integer) As String
        Select Case intErr
            Case 0
                GetEdgeErrMesg = "エラー無し"
            Case 4005
                GetEdgeErrMesg = "パラメータが違います｡"
            Case 4006
                GetEdgeErrMesg = "引数の型が違います｡"
            Case 4007
                GetEdgeErrMesg = "引数にNULLが指定されています｡"
            Case 4013
                GetEdgeErrMesg = "処理領域が指定されていません｡"
            Case Else
                GetEdgeErrMesg = "不明なエラーです。"
        End Select
    End Function

    ''' <summary>
    ''' Shared by all six numeric text boxes. Only digits and Backspace are accepted as typed keys,
    ''' so a minus sign or decimal point cannot be typed.
    ''' </summary>
    Private Sub txtThreshold_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtThreshold.KeyPress, txtLineWidth.KeyPress, txtVPitch.KeyPress, txtHPitch.KeyPress, txtVLineNum.KeyPress, txtHLineNum.KeyPress
        ' Setting Handled to True discards the key, while False lets the text box take it.
        If (("0"c <= e.KeyChar And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
