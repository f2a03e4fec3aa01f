/*
 * Drives Form_BOX_EDGE_SAMPLE through a Driver that answers the licence, ini and file dialogs from
 * a queue and records the text of each message box. Every answer has to be queued before the
 * action that opens its dialog, because a pressed button blocks in the modal dialog until the
 * Driver's timer answers it. A test starts the form with a camera ini, with image files only, or
 * with a generated image loaded and a box dragged. It then presses buttons, commits combo boxes or
 * calls the view's mouse handlers by reflection, and checks the form's private fields, overlays,
 * result rows and recorded messages.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using FVIL.Data;
using FVIL.Edge;
using FVIL.Forms;
using FVIL.GDI;
using Xunit;

namespace BoxEdge.Tests
{
    /// <summary>
    /// Drives Form_BOX_EDGE_SAMPLE as its user does, on a 512x480 image of level 200 whose level-50
    /// square covers x 150..349 and y 180..289.
    /// </summary>
    public class FormTests : IDisposable
    {
        /// <summary>
        /// xUnit builds this class anew for each test, so each test gets a Driver whose timer
        /// starts on construction and whose Messages list starts empty.
        /// </summary>
        private readonly Driver m_ui = new Driver();
        /// <summary>
        /// The folder is named by a new GUID, so no two test instances share generated files;
        /// Dispose deletes it with everything in it.
        /// </summary>
        private readonly string m_dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName;

        /// <summary>
        /// Levels step between x 149 and 150 and between x 349 and 350. This is why the edges the
        /// tests expect lie at half pixels such as 149.5 and 349.5.
        /// </summary>
        private static int Square(int x, int y)
        {
            return x >= 150 && x < 350 && y >= 180 && y < 290 ? 50 : 200;
        }

        private string Temp(string name)
        {
            return Path.Combine(m_dir, name);
        }

        private static T Get<T>(object target, string name)
        {
            return Driver.Get<T>(target, name);
        }

        /// <summary>Starts the form: accepts the licence (or not), then answers the ini dialog.</summary>
        private Form_BOX_EDGE_SAMPLE Start(Action<Form> ini, string licence = "buttonOK")
        {
            // Answers are taken in queue order, so the licence answer goes first because its
            // dialog opens before the ini dialog.
            m_ui.Answer(Driver.Click(licence));
            // A null ini queues nothing. This is for the case where refusing the licence closes
            // the form before any ini dialog opens.
            if (ini != null)
                m_ui.Answer(ini);
            Form_BOX_EDGE_SAMPLE form = new Form_BOX_EDGE_SAMPLE();
            // Show returns at once, unlike ShowDialog. Pump then runs messages until both answers
            // are taken, or until 20 seconds pass.
            form.Show();
            m_ui.Pump();
            return form;
        }

        private Form_BOX_EDGE_SAMPLE StartWithCamera(string type, bool frame = true)
        {
            // With frame false, frame.bmp is not written, so the grab the form makes at start has
            // no file to load.
            if (frame)
                Driver.MakeImage(Temp("frame.bmp"), 512, 480, Square);
            // The stub resolves Image against the ini file's folder, so frame.bmp is found in this
            // test's temp folder.
            File.WriteAllText(Temp("cam.ini"), "DeviceType=" + type + "\nImage=frame.bmp\n");
            return Start(Driver.Fill("textBoxIniFile", Temp("cam.ini"), "buttonOK"));
        }

        /// <summary>Starts with image files only and loads the image; the box is dragged to
        /// 0..400 x 0..300 and scanned by 9 lines.</summary>
        private Form_BOX_EDGE_SAMPLE StartWithImage(Func<int, int, int> level = null)
        {
            // Clicking buttonUseFile answers the ini dialog, and the form then runs without a
            // camera.
            Form_BOX_EDGE_SAMPLE form = Start(Driver.Click("buttonUseFile"));
            Driver.MakeImage(Temp("image.png"), 512, 480, level ?? Square, System.Drawing.Imaging.ImageFormat.Png);
            Load(form, Temp("image.png"));
            Drag(form, 100, 100, 400, 300);
            Get<NumericUpDown>(form, "numericUpDownNumber").Value = 9;
            return form;
        }

        private void Load(Form_BOX_EDGE_SAMPLE form, string path)
        {
            // Choose waits until the file dialog has listed its folder before it types the path
            // and presses the dialog's button.
            m_ui.Answer(Driver.Choose(path));
            Press(form, "buttonLoadImageFile");
        }

        private static void Press(Form form, string button)
        {
            Get<Button>(form, button).PerformClick();
        }

        /// <summary>
        /// Calls the view's protected handler by reflection with a single left or right click at
        /// view pixel (x, y), so no real mouse is needed.
        /// </summary>
        private static void Mouse(Control view, string what, MouseButtons button, int x, int y)
        {
            Driver.Call(view, what, new MouseEventArgs(button, 1, x, y, 0));
        }

        /// <summary>
        /// The handler sees only one move, a jump straight from the press point to the release
        /// point.
        /// </summary>
        private static void Drag(Form form, int x1, int y1, int x2, int y2)
        {
            CFviImageView view = Get<CFviImageView>(form, "cFviImageView1");
            Mouse(view, "OnMouseDown", MouseButtons.Left, x1, y1);
            Mouse(view, "OnMouseMove", MouseButtons.Left, x2, y2);
            Mouse(view, "OnMouseUp", MouseButtons.Left, x2, y2);
        }

        /// <summary>
        /// WinForms raises SelectionChangeCommitted only on a change made by the user, not on a
        /// SelectedIndex set in code, so the handler is called here by reflection.
        /// </summary>
        private static void Commit(Form form, string combo, int index)
        {
            ComboBox box = Get<ComboBox>(form, combo);
            box.SelectedIndex = index;
            Driver.Call(box, "OnSelectionChangeCommitted", EventArgs.Empty);
        }

        /// <summary>
        /// Each row becomes its subitem texts joined by spaces, for example "0 149.50 187.50".
        /// </summary>
        private static List<string> Rows(Form form)
        {
            return Get<ListView>(form, "listViewResult").Items.Cast<ListViewItem>()
                .Select(i => string.Join(" ", i.SubItems.Cast<ListViewItem.ListViewSubItem>().Select(s => s.Text))).ToList();
        }

        private static List<CFviGdiFigure> Figures(Form form, string overlay)
        {
            return Get<CFviOverlay>(form, overlay).Figures;
        }

        [Theory]
        [InlineData("FHC3312", true)]
        [InlineData("USBMCONT50A", false)]
        public void StartOpensTheCameraAndShowsTheBox(string type, bool settable)
        {
            Form_BOX_EDGE_SAMPLE form = StartWithCamera(type);
            Assert.True(form.Visible);
            // Of the two cases, the trigger and exposure controls are enabled for FHC3312 and
            // disabled for USBMCONT50A.
            Assert.Equal(settable, Get<ComboBox>(form, "comboBoxTrigger").Enabled);
            Assert.Equal(settable, Get<NumericUpDown>(form, "numericUpDownExposure").Enabled);
            Assert.True(Get<Button>(form, "buttonGrabOne").Enabled);
            Assert.Equal(512, Get<CFviImage>(form, "m_image").HorzSize);
            // The count is one figure per scan line plus two more: 3 + 2 here at the start, and 9
            // + 2 once the line count is 9.
            Assert.Equal(3 + 2, Figures(form, "m_overlay_box").Count);
        }

        [Fact]
        public void StartWithImageFilesOnlyDisablesGrab()
        {
            Form_BOX_EDGE_SAMPLE form = Start(Driver.Click("buttonUseFile"));
            Assert.True(form.Visible);
            Assert.False(Get<Button>(form, "buttonGrabOne").Enabled);
        }

        [Theory]
        [InlineData("buttonCancel", false)]
        [InlineData("buttonOK", true)]
        public void RefusingTheLicenceOrCancellingTheIniClosesTheForm(string licence, bool askIni)
        {
            // If the licence is refused, no ini answer is queued. If it is accepted, the ini
            // dialog is cancelled.
            Form_BOX_EDGE_SAMPLE form = Start(askIni ? Driver.Click("buttonCancel") : null, licence);
            Assert.False(form.Visible);
            // The Driver notes any unexpected or unanswered dialog in Messages, so an empty list
            // also shows that no other dialog opened.
            Assert.Empty(m_ui.Messages);
        }

        [Fact]
        public void StartWithABadIniShowsTheError()
        {
            // Camera is not a key the stub's CreateInstance accepts, so it throws on that line
            // while the form is starting.
            File.WriteAllText(Temp("bad.ini"), "Camera=1\n");
            Start(Driver.Fill("textBoxIniFile", Temp("bad.ini"), "buttonOK"));
            Assert.Equal("ErrorCode=31", m_ui.Messages.Single());
        }

        [Theory]
        [InlineData("FHC3313")]
        [InlineData("Generic")]
        public void GrabOneShowsTheCamerasNewFrame(string type)
        {
            Form_BOX_EDGE_SAMPLE form = StartWithCamera(type);
            // The stub reloads the frame file at each grab, so the grab sees this new 320x240
            // image of level 77 rather than the one from start.
            Driver.MakeImage(Temp("frame.bmp"), 320, 240, (x, y) => 77);
            Press(form, "buttonGrabOne");
            CFviImage image = Get<CFviImage>(form, "m_image");
            Assert.Equal(320, image.HorzSize);
            // Every pixel of the new frame is 77, so any index inside 320*240 would do.
            Assert.Equal(77, Get<byte[]>(image, "Pixels")[1000]);
            // The elapsed time is shown as digits, a dot and exactly three decimals.
            Assert.Matches(@"^\d+\.\d{3}$", Get<TextBox>(form, "textBoxTime").Text);
        }

        [Fact]
        public void TriggerAndExposureAreSetOnTheCamera()
        {
            Form_BOX_EDGE_SAMPLE form = StartWithCamera("FHC3312");
            // Committed index 2 arrives on the camera as Trigger 2.
            Commit(form, "comboBoxTrigger", 2);
            // Setting Value raises ValueChanged at once, so no extra call is needed, unlike the
            // combo box.
            Get<NumericUpDown>(form, "numericUpDownExposure").Value = 5000;
            FVIL.Video.CFviVideo video = Get<FVIL.Video.CFviVideo>(form, "m_video");
            Assert.Equal(2u, video.Trigger);
            Assert.Equal(5000u, video.ExposureTime);
        }

        [Fact]
        public void LoadFileLoadsAsMonoOrShowsTheError()
        {
            Form_BOX_EDGE_SAMPLE form = StartWithImage();
            // The index 200*512+200 is pixel (200, 200) of the row-major 512-wide image. That
            // pixel lies inside the square, so it has level 50 once the file has been loaded as
            // mono.
            Assert.Equal(50, Get<byte[]>(Get<CFviImage>(form, "m_image"), "Pixels")[200 * 512 + 200]);
            File.WriteAllText(Temp("bad.png"), "not an image");
            // The file has a .png name but no image inside. Single() checks that loading it gives
            // exactly one message.
            Load(form, Temp("bad.png"));
            Assert.Equal("ErrorCode=11", m_ui.Messages.Single());
        }

        [Fact]
        public void DetectionMarksNumbersAndListsTheEdges()
        {
            Form_BOX_EDGE_SAMPLE form = StartWithImage();
            Press(form, "buttonDetection");
            // The 9 lines split the 300-high box into steps of 300/8 = 37.5, so they lie at y 0,
            // 37.5, ..., 300. Only 187.5, 225 and 262.5 fall inside the square's rows 180..289,
            // which gives three rows, each meeting the left side at 149.5.
            Assert.Equal(new[] { "0 149.50 187.50", "1 149.50 225.00", "2 149.50 262.50" }, Rows(form));
            List<CFviGdiFigure> marks = Figures(form, "m_overlay");
            // Each edge gives two figures, its point and then its number, so figures 2 and 3
            // belong to row 1.
            Assert.Equal(149.5, ((CFviGdiPoint)marks[2]).X);
            Assert.Equal("1", ((CFviGdiString)marks[3]).Text);
            Assert.Matches(@"^\d+\.\d{3}$", Get<TextBox>(form, "textBoxTime").Text);
        }

        [Fact]
        public void DetectionWithoutAnImageShowsTheError()
        {
            Form_BOX_EDGE_SAMPLE form = Start(Driver.Click("buttonUseFile"));
            Press(form, "buttonDetection");
            // Detection is pressed before any image is loaded.
            Assert.Equal("エラーが発生しました。ErrorCode=1", m_ui.Messages.Single());
        }

        [Fact]
        public void TheScanLinesFollowTheBoxLinesAndDirectionAndOldResultsAreCleared()
        {
            Form_BOX_EDGE_SAMPLE form = StartWithImage();
            Press(form, "buttonDetection");
            // The small drag moves the box, and that alone must empty both the result list and the
            // marks.
            Drag(form, 50, 50, 60, 70);
            Assert.Empty(Rows(form));
            Assert.Empty(Figures(form, "m_overlay"));
            CFviGdiLineSegment first = (CFviGdiLineSegment)Figures(form, "m_overlay_box")[0];
            // With the default scan direction, the first line runs across the box at its top.
            Assert.Equal(new[] { 11.0, 20, 411, 20 }, new[] { first.St.X, first.St.Y, first.Ed.X, first.Ed.Y });
            Assert.Equal(9 + 2, Figures(form, "m_overlay_box").Count);
            Commit(form, "comboBoxScanDirection", 2);
            CFviGdiLineSegment last = (CFviGdiLineSegment)Figures(form, "m_overlay_box")[8];
            // Scan direction 2 turns the lines upright, and the last of the 9 now runs down the
            // box's right side.
            Assert.Equal(new[] { 410.0, 21, 410, 321 }, new[] { last.St.X, last.St.Y, last.Ed.X, last.Ed.Y });
        }

        [Fact]
        public void SelectingRowsShowsOnlyTheirPoints()
        {
            Form_BOX_EDGE_SAMPLE form = StartWithImage();
            Press(form, "buttonDetection");
            ListView list = Get<ListView>(form, "listViewResult");
            list.Items[1].Selected = true;
            // Selecting an item alone changes nothing. The list's mouse-up handler is what applies
            // the selection to the marks.
            Driver.Call(list, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0));
            // Six figures make three rows of point and number. Selecting row 1 keeps figures 2 and
            // 3 enabled.
            Assert.Equal(new[] { false, false, true, true, false, false }, Figures(form, "m_overlay").Select(f => f.Enable));
            list.SelectedItems.Clear();
            // With nothing selected, every mark is enabled again.
            Driver.Call(list, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0));
            Assert.All(Figures(form, "m_overlay"), f => Assert.True(f.Enable));
        }

        [Fact]
        public void AThresholdOfZeroBecomesMinusOne()
        {
            Form_BOX_EDGE_SAMPLE form = Start(Driver.Click("buttonUseFile"));
            NumericUpDown threshold = Get<NumericUpDown>(form, "numericUpDownThreshold");
            threshold.Value = 0;
            // Zero is not allowed, so the form replaces it with -1 and shows the allowed range in
            // a message box.
            Assert.Equal(-1, threshold.Value);
            Assert.Equal("範囲:-1,1～255", m_ui.Messages.Single());
        }

        [Fact]
        public void ViewZoomsFitsAndShowsTheAscope()
        {
            Form_BOX_EDGE_SAMPLE form = StartWithImage();
            CFviImageView view = Get<CFviImageView>(form, "cFviImageView1");
            Press(form, "buttonPlus");
            Assert.Equal(1.5, view.Display.Magnification);
            // One press gives 1.5, so the image takes 512*1.5 = 768 by 480*1.5 = 720 view pixels.
            // Each scroll bar's maximum then equals that size less the visible width or height,
            // which is where the other bar begins.
            Assert.Equal(new[] { view.ScrollBarV.Left, view.ScrollBarH.Top }, new[] { 768 - view.ScrollBarH.Maximum, 720 - view.ScrollBarV.Maximum });
            Press(form, "buttonMag1");
            Assert.Equal(1, view.Display.Magnification);
            for (int i = 0; i < 3; i++)
                Press(form, "buttonMinus");
            Assert.Equal(0.1, view.Display.Magnification);
            Press(form, "buttonFit");
            // Fit takes the smaller of the two ratios between the visible area and the image size,
            // so the whole 512x480 image shows.
            Assert.Equal(Math.Min(view.ScrollBarV.Left / 512.0, view.ScrollBarH.Top / 480.0), view.Display.Magnification);
            Get<CheckBox>(form, "checkBoxAscope").Checked = true;
            Assert.True(view.Display.OverlayAscope.Active);
            Get<CheckBox>(form, "checkBoxAscope").Checked = false;
            Assert.False(view.Display.OverlayAscope.Active);
        }

        [Theory]
        [InlineData("saved.png", null)]
        [InlineData("saved.raw", null)]
        [InlineData("saved.pat", "code=21 func=SaveImageFile\r\nサポートされていない画像オブジェクトです。\r\nRaw 形式で保存してください。")]
        [InlineData("/proc/saved.bmp", "code=22 func=SaveImageFile")]
        public void SaveImageWritesTheFileOrShowsTheError(string name, string error)
        {
            Form_BOX_EDGE_SAMPLE form = StartWithImage();
            m_ui.Answer(Driver.Choose(Temp(name)));
            Press(form, "buttonSaveImage");
            // A .raw file is compared byte for byte with Pixels, so it holds the bare pixels. A
            // .png file is loaded back as mono and compared. The .pat name and the path under
            // /proc fail, and the form's whole message is checked.
            if (error != null)
                Assert.Equal("ライブラリが例外を発行しました。" + error, m_ui.Messages.Single());
            else if (name.EndsWith(".raw"))
                Assert.Equal(Get<byte[]>(Get<CFviImage>(form, "m_image"), "Pixels"), File.ReadAllBytes(Temp(name)));
            else
            {
                CFviImage saved = new CFviImage();
                FVIL.File.Function.LoadImageFile(Temp(name), saved, PixelMode.Mono);
                Assert.Equal(Get<byte[]>(Get<CFviImage>(form, "m_image"), "Pixels"), Get<byte[]>(saved, "Pixels"));
            }
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void ClosingTheWindowClosesTheCamera(bool frameAtStart)
        {
            Form_BOX_EDGE_SAMPLE form = StartWithCamera("FHC3312", frameAtStart);
            FVIL.Video.CFviVideo video = Get<FVIL.Video.CFviVideo>(form, "m_video");
            // Without a frame at start, the form's first grab fails and shows one message.
            Assert.Equal(frameAtStart ? 0 : 1, m_ui.Messages.Count);
            // The frame is written only now, so a grab would succeed if the camera were still
            // open. The throw after Close therefore proves that closing the window closed the
            // camera.
            Driver.MakeImage(Temp("frame.bmp"), 8, 8, Square);
            form.Close();
            Assert.Throws<FVIL.CFviException>(() => video.GrabImageSync(new CFviImage()));
        }

        [Theory]
        [InlineData(1, 0, 149.5, 187.5, 3, 4)]
        [InlineData(0, 0, 349.5, 187.5, 3, 0)]
        [InlineData(2, 1, 349.5, 187.5, 3, 0)]
        [InlineData(1, 1, 349.5, 187.5, 3, 4)]
        [InlineData(1, 2, 150, 179.5, 4, 0)]
        [InlineData(1, 3, 150, 289.5, 4, 0)]
        public void EdgePolarityAndScanDirectionChooseTheFirstEdge(int polarity, int scan, double x, double y, int count, int len)
        {
            Form_BOX_EDGE_SAMPLE form = StartWithImage();
            Get<NumericUpDown>(form, "numericUpDownLen").Value = len;
            // The edge direction needs no commit call, because the form reads it when Detection is
            // pressed.
            Get<ComboBox>(form, "comboBoxEdgeDirection").SelectedIndex = polarity;
            Commit(form, "comboBoxScanDirection", scan);
            Press(form, "buttonDetection");
            List<CFviEdgeData> result = Get<CFviBoxEdge>(form, "m_boxedge").Result;
            // Horizontal lines at y 187.5, 225 and 262.5 give 3 edges. Upright lines lie every
            // 400/8 = 50 across the box, and only x 150, 200, 250 and 300 fall inside the square,
            // so they give 4 edges. Scan directions 2 and 3 meet the square's top at y 179.5 or
            // its bottom at y 289.5.
            Assert.Equal(count, result.Count);
            Assert.Equal(new[] { x, y }, new[] { result[0].Position.X, result[0].Position.Y });
        }

        [Theory]
        [InlineData(75, -1, 149.5)]
        [InlineData(50, -1, 99.5)]
        [InlineData(75, 100, null)]
        public void TheAutomaticThresholdTakesAShareOfTheStrongestStep(int share, int threshold, double? x)
        {
            // Within the square's rows, a band of 140 at x 100..149 splits the step from 200 to 50
            // into a step of 60 at x 99.5 and a step of 90 at x 149.5. Threshold -1 takes a share
            // of the strongest step: 75% of 90 is 67.5, which leaves only 149.5, while 50% is 45,
            // which lets 99.5 come first. A fixed threshold of 100 is above both steps, so there
            // is no edge and the expected result is null.
            Form_BOX_EDGE_SAMPLE form = StartWithImage((px, py) => px >= 100 && px < 150 && py >= 180 && py < 290 ? 140 : Square(px, py));
            Get<NumericUpDown>(form, "numericUpDownMaxThreshold").Value = share;
            Get<NumericUpDown>(form, "numericUpDownThreshold").Value = threshold;
            Press(form, "buttonDetection");
            List<CFviEdgeData> result = Get<CFviBoxEdge>(form, "m_boxedge").Result;
            Assert.Equal(x, result.Select(r => (double?)r.Position.X).FirstOrDefault());
        }

        [Fact]
        public void FigureOverlayGripsACornerToResizeAndTheInsideToMove()
        {
            Form_BOX_EDGE_SAMPLE form = StartWithImage();
            CFviImageView view = Get<CFviImageView>(form, "cFviImageView1");
            BELLAZA.GDI.FigureOverlay overlay = Get<BELLAZA.GDI.FigureOverlay>(form, "m_FigureOverlay");
            CFviGdiRectangle box = Get<CFviGdiRectangle>(form, "m_box");
            // At magnification 2 with the horizontal scroll at 40, view point (760, 600) maps to
            // image point ((760 + 40) / 2, 600 / 2) = (400, 300), the Ed corner of the 0..400 x
            // 0..300 box.
            view.Display.Magnification = 2;
            view.Refresh();
            view.ScrollBarH.Value = 40;
            Func<double[]> corners = () => new[] { box.St.X, box.St.Y, box.Ed.X, box.Ed.Y };

            Mouse(view, "OnMouseDown", MouseButtons.Left, 760, 600);
            // The move maps to (300, 250), so the grip pulls the Ed corner there.
            Mouse(view, "OnMouseMove", MouseButtons.Left, 560, 500);
            Assert.True(overlay.MouseInfo.bGrip);
            Assert.Equal(301, ((CFviGdiLineSegment)Figures(form, "m_overlay_box")[0]).Ed.X);
            Mouse(view, "OnMouseUp", MouseButtons.Left, 560, 500);
            Assert.False(overlay.MouseInfo.bGrip);
            Assert.Equal(new[] { 0.0, 0, 300, 250 }, corners());

            // (160, 200) and (180, 240) map to (100, 100) and (110, 120). The press is inside the
            // box, so it moves the whole box by (10, 20).
            Drag(form, 160, 200, 180, 240);
            Assert.Equal(new[] { 10.0, 20, 310, 270 }, corners());
            // (900, 900) maps to (470, 450), outside the box, so this drag changes nothing. The
            // right-button press that follows takes no grip either.
            Drag(form, 900, 900, 600, 600);
            Mouse(view, "OnMouseDown", MouseButtons.Right, 160, 200);
            Assert.False(overlay.MouseInfo.bGrip);
            Assert.Equal(new[] { 10.0, 20, 310, 270 }, corners());

            // (-20, 40) maps to (10, 20), the St corner, which is dragged to (350, 300). The box
            // ends up spanning 310..350 x 270..300.
            Drag(form, -20, 40, 660, 600);
            Assert.Equal(new[] { 310.0, 270, 350, 300 }, corners());
        }

        public void Dispose()
        {
            // The Driver goes first: it stops its timer and closes every open form before the
            // folder and its files are deleted.
            m_ui.Dispose();
            Directory.Delete(m_dir, true);
        }
    }
}
