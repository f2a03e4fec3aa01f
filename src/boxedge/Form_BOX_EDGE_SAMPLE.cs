/*
 * Runs a single-form edge detection demo. An image is either grabbed from a video device opened
 * through an ini file or loaded from disk into one shared image. A rectangle the user drags on the
 * view sets where the box edge tool searches, and the edge points it finds are drawn on an overlay
 * and listed by number and coordinates. Load prepares the vision library, the combo boxes and the
 * blue box figure; Shown then asks for the licence and the ini file, opens the device and attaches
 * three overlays to the view. A flag recording whether the device opened guards every device call
 * made by the trigger, exposure and close handlers.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

using FVIL;
using FVIL.Data;
using FVIL.File;
using FVIL.Geometry;
using FVIL.GDI;

using FVIL.Edge;

namespace BoxEdge
{
    public partial class Form_BOX_EDGE_SAMPLE : Form
    {
        /// <summary>
        /// Single image shared by capture, file loading, display and detection; every grab or load
        /// writes into this object, which is then handed to the box edge tool as its first source.
        /// </summary>
        private CFviImage m_image         = new CFviImage();
        /// <summary>
        /// Assigned only when an ini file is chosen and the device instance is created;
        /// m_flgVideoOpened tells whether it can be used.
        /// </summary>
        private FVIL.Video.CFviVideo m_video;
        /// <summary>
        /// Detection tool. fnBoxEdgeParamSet fills its settings from the controls just before each
        /// run, so values changed in the form have no effect until detection is executed.
        /// </summary>
        private CFviBoxEdge m_boxedge     = new CFviBoxEdge();

        // Box
        private BELLAZA.GDI.FigureOverlay m_FigureOverlay = new BELLAZA.GDI.FigureOverlay();
        /// <summary>
        /// Result overlay. fnResultDisplay adds two figures per edge, a point and then its number
        /// label, and listViewResult_MouseUp depends on that pairing by index.
        /// </summary>
        private CFviOverlay m_overlay = new CFviOverlay();
        /// <summary>
        /// Preview overlay holding the scan lines followed by the two direction markers;
        /// fnLinesDisplay clears and refills it.
        /// </summary>
        private CFviOverlay m_overlay_box = new CFviOverlay();
        /// <summary>
        /// Search rectangle the user can move and resize through the figure overlay; its corners
        /// feed both the preview lines and the tool's Box.
        /// </summary>
        private CFviGdiRectangle m_box = new CFviGdiRectangle();
        /// <summary>
        /// Rebuilt on every preview redraw, with one segment per scan line.
        /// </summary>
        private List<CFviGdiLineSegment> m_lines = new List<CFviGdiLineSegment>();
        /// <summary>
        /// Markers placed at the middle of two opposite sides of the box and turned to match the
        /// scan direction.
        /// </summary>
        private CFviGdiPoint m_point1 = new CFviGdiPoint();
        private CFviGdiPoint m_point2 = new CFviGdiPoint();

        /// <summary>
        /// Empty when no ini file was chosen; a non-empty value starts the attempt to open the
        /// video device.
        /// </summary>
        public string m_strIniFilePath;
        /// <summary>
        /// Set only after the device instance is created, and cleared again when the device is
        /// closed on form exit.
        /// </summary>
        private bool m_flgVideoOpened = false;
        private CFviTimeCounter m_timer = new CFviTimeCounter();
        /// <summary>
        /// Last measured time in milliseconds, shared by the grab timing and the detection timing
        /// and shown with three decimals.
        /// </summary>
        private double msec = 0;
        /// <summary>
        /// Kept as a field so that its UseFileFlg, which the grab and load buttons also set,
        /// persists between calls.
        /// </summary>
        private Box_Edge_Sample.Form_BROWSEINI formBrowseIni = new Box_Edge_Sample.Form_BROWSEINI();

        public Form_BOX_EDGE_SAMPLE()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Runs after Load, so the combos and the box figure already exist when the dialogs appear.
        /// If the licence dialog closes with anything but OK, the form closes before any device is
        /// opened. The overlays are then attached in a fixed order: results, the draggable box,
        /// then the preview lines.
        /// </summary>
        private void Form_BOX_EDGE_SAMPLE_Shown(object sender, EventArgs e)
        {
            Box_Edge_Sample.dialogLicence frmLic = new Box_Edge_Sample.dialogLicence();
            if (frmLic.ShowDialog(this) != System.Windows.Forms.DialogResult.OK)
            {
                this.Close();
                return;
            }
            fnSetIniFile();

            // 画像表示コントロールに画像を設定
            cFviImageView1.Image = m_image;
            cFviImageView1.Display.Overlays.Add(m_overlay);
            cFviImageView1.Display.Overlays.Add(m_FigureOverlay);
            cFviImageView1.Display.Overlays.Add(m_overlay_box);
            cFviImageView1.MouseMove += OnMouseMove;
            cFviImageView1.Refresh();
        }

        /// <summary>
        /// Sets up the library and the default control states before the form is shown;
        /// fnSetIniFile overwrites the device-dependent settings later, once a device is open.
        /// </summary>
        private void Form_BOX_EDGE_SAMPLE_Load(object sender, EventArgs e)
        {
            //-------------------------------------------------------------------
            // ビジョンライブラリ　初期化
            //-------------------------------------------------------------------
            _SetUp.InitVisionLibrary();

            m_flgVideoOpened = false;

            // 検出時間
            textBoxTime.Text = "0";

            // トリガモード
            comboBoxTrigger.Items.Clear();
            // Item order matters here. The selected index is cast straight to the device's trigger
            // value in comboBoxTrigger_SelectionChangeCommitted and is read back from the device
            // in fnSetIniFile.
            comboBoxTrigger.Items.Add("ノーマル");
            comboBoxTrigger.Items.Add("内部トリガ");
            comboBoxTrigger.Items.Add("外部トリガ");
            comboBoxTrigger.SelectedIndex = 0;

            // エッジ極性
            comboBoxEdgeDirection.Items.Clear();
            // Indices 0 to 2 map to the three polarity values in fnBoxEdgeParamSet; the default
            // index 1 selects bright-to-dark edges.
            comboBoxEdgeDirection.Items.Add("暗→明方向");
            comboBoxEdgeDirection.Items.Add("明→暗方向");
            comboBoxEdgeDirection.Items.Add("両方向");
            comboBoxEdgeDirection.SelectedIndex = 1;

            // 検出線方向
            comboBoxScanDirection.Items.Clear();
            // Indices 0 to 3 (right, left, down, up) are used by both fnBoxEdgeParamSet and
            // fnLinesDisplay. The latter treats 0 and 1 as horizontal lines and 2 and 3 as
            // vertical ones.
            comboBoxScanDirection.Items.Add("右方向");
            comboBoxScanDirection.Items.Add("左方向");
            comboBoxScanDirection.Items.Add("下方向");
            comboBoxScanDirection.Items.Add("上方向");
            comboBoxScanDirection.SelectedIndex = 0;

            // Box
            m_FigureOverlay.AddMouseEventHandler(cFviImageView1);

            m_box.Pen.Color = Color.Blue;
            m_box.St = new CFviPoint(0, 0);
            m_box.Ed = new CFviPoint(100, 100);
            m_box.Angle = new CFviAngle(0);
            m_box.Axis = new CFviPoint(0, 0);
            m_box.Enable = true;

            m_point1.Pen.Color = Color.Yellow;
            m_point1.Style = FigureStyle.Cross;
            m_point1.Size = new System.Drawing.Size(10, 10);
            m_point2.Pen.Color = Color.Yellow;
            m_point2.Style = FigureStyle.Cross;
            m_point2.Size = new System.Drawing.Size(10, 10);

            // Only the box is added to the draggable overlay. The lines and markers live on
            // m_overlay_box and are recomputed from the box rather than edited directly.
            m_FigureOverlay.Figures.Add(m_box);
            m_FigureOverlay.Active = true;
            m_overlay_box.Active = true;

            // Draws the first preview so the lines appear as soon as the view is shown.
            fnLinesDisplay();
        }

        /// <summary>
        /// 画像表示コントロールに渡すiniファイル名指定
        /// </summary>
        private void fnSetIniFile()
        {
            // Reset first so that a cancelled dialog leaves an empty path and takes the no-device
            // branch below.
            m_strIniFilePath = "";

            if (formBrowseIni.ShowDialog(this) == DialogResult.OK)
            {
                m_strIniFilePath = formBrowseIni.strIniFilePath;
            }

            if (m_strIniFilePath.Length > 0)
            {
                try
                {
                    // If creation throws, m_flgVideoOpened stays false, and the trigger and
                    // exposure handlers then ignore their controls.
                    m_video = FVIL.Video.Function.CreateInstance(m_strIniFilePath);
                    m_flgVideoOpened = true;
                    // Fits the shared image to the device's frame so the first grab can write into
                    // it.
                    m_video.ChangeImageSize(m_image);
                    // Setting SelectedIndex from code does not raise SelectionChangeCommitted, so
                    // this only mirrors the device's current mode and does not write it back.
                    comboBoxTrigger.SelectedIndex = (int)m_video.Trigger;
                    if(m_video.DeviceType != FVIL.Video.DeviceType.USBMCONT50A)
                    {
                        // The flag is already true at this point, so if this value differs from
                        // the current one, ValueChanged writes it straight back to the device. A
                        // device exposure outside the control's range of 1 to 3,276,750 makes this
                        // assignment throw, and the general catch below handles it.
                        numericUpDownExposure.Value = (decimal)m_video.ExposureTime;
                        comboBoxTrigger.Enabled = true;
                        numericUpDownExposure.Enabled = true;
                    }
                    else
                    {
                        // For this device type the trigger and exposure controls are locked and
                        // left at their defaults.
                        comboBoxTrigger.Enabled = false;
                        numericUpDownExposure.Enabled = false;
                    }
                    buttonGrabOne.Enabled = true;
                }
                catch (FVIL.CFviException ex)
                {
                    MessageBox.Show(string.Format("ErrorCode={0}", ex.ErrorCode), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            else
            {
                // With no device, UseFileFlg decides between a file-only session, where grabbing
                // is disabled, and closing the form.
                if(formBrowseIni.UseFileFlg)
                {
                    buttonGrabOne.Enabled = false;
                }
                else
                {
                    this.Close();
                }
                return;
            }
        }

        /// <summary>
        /// [GrabOne]ボタン・クリック
        /// </summary>
        private void buttonGrabOne_Click(object sender, EventArgs e)
        {
            // Any library error is reported by its code; by then the results have already been
            // cleared.
            try
            {
                // 表示クリア
                m_overlay.Figures.Clear();
                listViewResult.Items.Clear();

                // Marks the session as using the camera rather than a loaded file.
                formBrowseIni.UseFileFlg = false;

                // Fits the shared image to the device on every grab, since a loaded file may have
                // changed it.
                m_video.ChangeImageSize(m_image);

                switch (m_video.DeviceType)
                {
                    // For these two device types, the image is locked as the continuous-grab
                    // target and one frame is captured synchronously. The timer covers only the
                    // capture, not the locking.
                    case FVIL.Video.DeviceType.FHC3312:
                        FVIL.Video.CFviVideoFHC3312 Video3312 = (FVIL.Video.CFviVideoFHC3312)m_video;
                        FVIL.Video.CFviContinuousGrabFHC3312 ContinuousGrabFHC3312;
                        ContinuousGrabFHC3312 = Video3312.ContinuousGrab;

                        ContinuousGrabFHC3312.MemoryLock(m_image);
                        m_timer.Start();

                        ContinuousGrabFHC3312.GrabSync(1);
                        msec = m_timer.Stop();
                        break;
                    case FVIL.Video.DeviceType.FHC3313:
                        FVIL.Video.CFviVideoFHC3313 Video3313 = (FVIL.Video.CFviVideoFHC3313)m_video;
                        FVIL.Video.CFviContinuousGrabFHC3313 ContinuousGrabFHC3313;
                        ContinuousGrabFHC3313 = Video3313.ContinuousGrab;

                        ContinuousGrabFHC3313.MemoryLock(m_image);
                        m_timer.Start();

                        ContinuousGrabFHC3313.GrabSync(1);
                        msec = m_timer.Stop();
                        break;
                    // Any other device uses a plain synchronous grab directly into the shared
                    // image.
                    default:
                        m_timer.Start();
                        m_video.GrabImageSync(m_image);
                        msec = m_timer.Stop();
                        break;
                }

                textBoxTime.Text = msec.ToString("0.000");

                // Re-assigns the source so the tool works on the freshly captured frame.
                m_boxedge.SrcImages[0] = m_image;
                cFviImageView1.Refresh();
            }
            catch (FVIL.CFviException ex)
            {
                MessageBox.Show(string.Format("ErrorCode={0}", ex.ErrorCode), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// ビデオデバイスがサポートしているトリガモードを設定
        /// </summary>
        private void comboBoxTrigger_SelectionChangeCommitted(object sender, EventArgs e)
        {
            try
            {
                if (m_flgVideoOpened == true)
                {
                    // The index is cast straight to the trigger value, so the item order set in
                    // Load must match the device's numbering. Each change then waits 350 ms before
                    // returning.
                    m_video.Trigger = (uint)comboBoxTrigger.SelectedIndex;
                    // 追加 UsbMCONT50A
                    System.Threading.Thread.Sleep(350);
                }
            }
            catch (FVIL.CFviException ex)
            {
                MessageBox.Show(string.Format("ErrorCode={0}", ex.ErrorCode), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// ビデオデバイスがサポートしているシャッタースピードを設定
        /// </summary>
        private void numericUpDownExposure_ValueChanged(object sender, EventArgs e)
        {
            try
            {
                if (m_flgVideoOpened == true)
                {
                    // The control keeps the value between 1 and 3,276,750, so the cast to uint
                    // never sees a negative number.
                    m_video.ExposureTime = (uint)numericUpDownExposure.Value;
                }
            }
            catch (FVIL.CFviException ex)
            {
                MessageBox.Show(string.Format("ErrorCode={0}", ex.ErrorCode), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// [LoadFile]ボタン・クリック - Load画像ファイル
        /// </summary>
        private void buttonLoadImageFile_Click(object sender, EventArgs e)
        {
            // 表示クリア
            m_overlay.Figures.Clear();
            listViewResult.Items.Clear();

            // Marks the session as file based.
            formBrowseIni.UseFileFlg = true;

            // 画像ファイルを指定
            openFileDialog1.FileName = null;
            openFileDialog1.Filter = "Bitmap ファイル (*.bmp;*.dib)|*.bmp;*.dib";
            openFileDialog1.Filter += "|Png ファイル (*.png)|*.png";
            openFileDialog1.Filter += "|Jpeg ファイル (*.jpg;*.jpeg)|*.jpg;*.jpeg";
            openFileDialog1.Filter += "|Tiff ファイル (*.tif;*.tiff)|*.tif;*.tiff";
            openFileDialog1.DefaultExt = "*.bmp";
            // FileName was just cleared, so FileNames is empty and the dialog opens. Cancel keeps
            // the current image, although the results were already cleared above.
            if (openFileDialog1.FileNames.Length == 0 && openFileDialog1.ShowDialog(this) == System.Windows.Forms.DialogResult.Cancel)
            {
                return;
            }

            try
            {
                // ファイルをロード
                FVIL.File.Function.LoadImageFile(openFileDialog1.FileName, m_image, PixelMode.Mono);

                // The file has been loaded as a monochrome image into the shared object, which is
                // then set as the tool's source.
                m_boxedge.SrcImages[0] = m_image;
                cFviImageView1.Refresh();
            }
            catch (FVIL.CFviException ex)
            {
                MessageBox.Show(string.Format("ErrorCode={0}", ex.ErrorCode), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }

        /// <summary>
        /// [Detection Execution] ボタン・クリック
        /// </summary>
        private void buttonDetection_Click(object sender, EventArgs e)
        {
            // 表示クリア
            m_overlay.Figures.Clear();
            // Results are cleared and the view repainted before the run, so a failed run leaves no
            // stale points on screen.
            listViewResult.Items.Clear();
            cFviImageView1.Refresh();

            // パラメータセット
            fnBoxEdgeParamSet();
            // Results are drawn only when the run succeeded; on failure fnBoxEdgeExec has already
            // shown the error.
            if (fnBoxEdgeExec() == true)
            {
                fnResultDisplay();
            }
        }

        private void fnBoxEdgeParamSet()
        {
            // Copies the current, possibly dragged, rectangle so that detection searches exactly
            // where the preview lines are drawn.
            m_boxedge.Box = m_box.ToCFviRectangle();
            m_boxedge.Around = (int)numericUpDownAround.Value;
            // There is no default branch, so an index outside 0 to 2 would keep the previous
            // polarity. The list-style combo only offers the three items set in Load.
            switch (comboBoxEdgeDirection.SelectedIndex)
            {
                case 0:
                    m_boxedge.EdgeDirection = Direction.DarkToBright;
                    break;
                case 1:
                    m_boxedge.EdgeDirection = Direction.BrightToDark;
                    break;
                case 2:
                    m_boxedge.EdgeDirection = Direction.BothDirections;
                    break;
            }
            m_boxedge.Foot = (int)numericUpDownFoot.Value;
            m_boxedge.Len = (int)numericUpDownLen.Value;
            m_boxedge.LineWidth = (int)numericUpDownLineWidth.Value;
            m_boxedge.MaxThreshold = (int)numericUpDownMaxThreshold.Value;
            // The line count control's minimum of 3 also keeps the spacing division in
            // fnLinesDisplay away from zero.
            m_boxedge.Number = (int)numericUpDownNumber.Value;

            switch (comboBoxScanDirection.SelectedIndex)
            {
                case 0:
                    m_boxedge.ScanDirection = ScanDirection.ToRight;
                    break;
                case 1:
                    m_boxedge.ScanDirection = ScanDirection.ToLeft;
                    break;
                case 2:
                    m_boxedge.ScanDirection = ScanDirection.ToDown;
                    break;
                case 3:
                    m_boxedge.ScanDirection = ScanDirection.ToUp;
                    break;
            }
            // The threshold control allows -1 to 255, and numericUpDownThreshold_ValueChanged
            // rejects 0.
            m_boxedge.Threshold = (int)numericUpDownThreshold.Value;
        }
        //-------------------------------------------------------------------
        // 処理実行
        //-------------------------------------------------------------------
        private bool fnBoxEdgeExec()
        {
            // Returns true only when Execute completes; the time shown covers just that call and
            // is not updated on failure.
            bool flgRtn = false;
            try
            {
                m_timer.Start();
                m_boxedge.Execute();
                msec = m_timer.Stop();
                textBoxTime.Text = msec.ToString("0.000");

                flgRtn = true;
            }
            catch (FVIL.CFviException ex)
            {
                MessageBox.Show(string.Format("エラーが発生しました。ErrorCode={0}", ex.ErrorCode), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            return flgRtn;
        }


        /// <summary>
        /// 処理結果表示
        /// </summary>
        private void fnResultDisplay()
        {
            // Each result produces one point, one label and one list row, all numbered by the same
            // iNo. For example, the third edge becomes figures 4 and 5 of m_overlay and is listed
            // as row 2.
            for (int iNo = 0; iNo < m_boxedge.Result.Count; iNo++)
            {
                FVIL.Edge.CFviEdgeData edgeData = m_boxedge.Result[iNo];

                CFviGdiPoint fviPoint = new CFviGdiPoint(edgeData.Position);
                fviPoint.Size = new System.Drawing.Size(5, 5);
                fviPoint.Style = FigureStyle.DiagonalCross;
                fviPoint.Pen.Color = Color.Red;

                CFviGdiString fviString = new CFviGdiString();
                fviString.Text = iNo.ToString();
                fviString.Position = edgeData.Position;
                fviString.Align = TextAlign.RightTop;
                fviString.Color = Color.Red;

                m_overlay.Figures.Add(fviPoint);
                m_overlay.Figures.Add(fviString);

                // Rows are added in the same order as the figure pairs, which
                // listViewResult_MouseUp relies on.
                string[] strListItem = { iNo.ToString(), edgeData.Position.X.ToString("0.00"), edgeData.Position.Y.ToString("0.00") };
                listViewResult.Items.Add(new ListViewItem(strListItem));
            }
            cFviImageView1.Refresh();
        }

        /// <summary>
        /// [X1]ボタン・クリック
        /// </summary>
        private void buttonMag1_Click(object sender, EventArgs e)
        {
            // Resets to actual size and scrolls back to the top-left corner.
            cFviImageView1.Display.Magnification = 1;
            cFviImageView1.ScrollBarH.Value = 0;
            cFviImageView1.ScrollBarV.Value = 0;
            cFviImageView1.Refresh();
        }

        /// <summary>
        /// [Fit]ボタン・クリック
        /// </summary>
        private void buttonFit_Click(object sender, EventArgs e)
        {
            // Scales the image to fit the view, then scrolls back to the origin.
            cFviImageView1.FitImageSize();
            cFviImageView1.ScrollBarH.Value = 0;
            cFviImageView1.ScrollBarV.Value = 0;
            cFviImageView1.Refresh();
        }

        /// <summary>
        /// [＋]ボタン・クリック
        /// </summary>
        private void buttonPlus_Click(object sender, EventArgs e)
        {
            double magdouble = 0;
            magdouble = cFviImageView1.Display.Magnification;
            // Steps by a fixed 0.5 rather than a factor, so 1.0 becomes 1.5 and then 2.0.
            magdouble = magdouble + 0.5;
            cFviImageView1.Display.Magnification = magdouble;
            cFviImageView1.Refresh();
        }

        /// <summary>
        /// [－]ボタン・クリック
        /// </summary>
        private void buttonMinus_Click(object sender, EventArgs e)
        {
            double magdouble = 0;
            magdouble = cFviImageView1.Display.Magnification;
            magdouble = magdouble - 0.5;
            // Keeps the magnification positive: from 0.5 the step would give 0, which is raised to
            // 0.1.
            if (magdouble <= 0)
            {
                magdouble = 0.1;
            }
            cFviImageView1.Display.Magnification = magdouble;
            // When the scaled image is narrower than the view, the horizontal scroll position is
            // reset. For example, a 640-pixel-wide image at 0.5 is 320 pixels inside a 565-pixel
            // view. The vertical check below does the same for height.
            if ((cFviImageView1.Width - (cFviImageView1.Image.HorzSize * magdouble)) > 0)
            {
                cFviImageView1.ScrollBarH.Value = 0;
            }
            if ((cFviImageView1.Height - (cFviImageView1.Image.VertSize * magdouble)) > 0)
            {
                cFviImageView1.ScrollBarV.Value = 0;
            }
            cFviImageView1.Refresh();
        }

        /// <summary>
        /// Ascope表示 CHECK
        /// </summary>
        private void checkBoxAscope_CheckedChanged(object sender, EventArgs e)
        {
            // Switches the view's built-in Ascope overlay on or off to match the check box, then
            // repaints.
            if (checkBoxAscope.Checked == true)
            {
                cFviImageView1.Display.OverlayAscope.Active = true;
            }
            else
            {
                cFviImageView1.Display.OverlayAscope.Active = false;
            }
            cFviImageView1.Refresh();
        }

        /// <summary>
        /// [Save Image]ボタン・クリック - 保存画像ファイル
        /// </summary>
        private void buttonSaveImage_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.SaveFileDialog sfd = new System.Windows.Forms.SaveFileDialog();
            sfd.Filter = "画像ファイル(*.bmp;*.dib;*.png;*.jpg;*.jpeg;*.tif;*.tiff;*.raw;*.pat)|*.bmp;*.dib;*.png;*.jpg;*.jpeg;*.tif;*.tiff;*.raw;*.pat";
            sfd.Filter += "|Bitmap ファイル (*.bmp;*.dib)|*.bmp;*.dib";
            sfd.Filter += "|Png ファイル (*.png)|*.png";
            sfd.Filter += "|Jpeg ファイル (*.jpg;*.jpeg)|*.jpg;*.jpeg";
            sfd.Filter += "|Tiff ファイル (*.tif;*.tiff)|*.tif;*.tiff";
            sfd.Filter += "|Raw ファイル (*.raw)|*.raw";
            sfd.Filter += "|すべてのファイル (*.*)|*.*";
            sfd.OverwritePrompt = true;
            // Saves the image object that the view displays, which is the shared m_image.
            if (sfd.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
            {
                try
                {
                    // ファイルに保存
                    FVIL.File.Function.SaveImageFile(sfd.FileName, cFviImageView1.Image);
                }
                catch (FVIL.CFviException ex)
                {
                    string error_text = string.Format("ライブラリが例外を発行しました。code={0} func={1}", ex.ErrorCode, ex.Function);
                    // Error codes 12 and 21 get extra text advising a save in Raw format; any
                    // other code shows only the code and function.
                    switch (ex.ErrorCode)
                    {
                        case 12:
                        case 21:
                            error_text += "\r\nサポートされていない画像オブジェクトです。";
                            error_text += "\r\nRaw 形式で保存してください。";
                            break;
                        default:
                            break;
                    }
                    MessageBox.Show(error_text, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        /// <summary>
        /// 閉じる　クローズボタン
        /// </summary>
        private void Form_BOX_EDGE_SAMPLE_FormClosed(object sender, FormClosedEventArgs e)
        {
            // The guard means a session without a device, or one whose device failed to open, does
            // not call Close on it.
            if (m_flgVideoOpened == true)
            {
                m_video.Close();
                m_flgVideoOpened = false;
            }
        }

        /// <summary>
        /// リストフォーカス変更
        /// </summary>
        private void listViewResult_MouseUp(object sender, MouseEventArgs e)
        {
            int iPointNum = 0;

            // Walks the rows in order while stepping two figures at a time, relying on
            // fnResultDisplay having added a point and a label per row. With nothing selected,
            // every result is shown; with a selection, only selected or checked rows stay visible.
            for (int iItemNum = 0; iItemNum < listViewResult.Items.Count; iItemNum++)
            {
                ListViewItem lstItem = listViewResult.Items[iItemNum];
                bool bEnable;
                if (listViewResult.SelectedItems.Count > 0)
                {
                    bEnable = lstItem.Checked || lstItem.Selected;
                }
                else
                {
                    bEnable = true;
                }

                m_overlay.Figures[iPointNum].Enable = bEnable;
                m_overlay.Figures[iPointNum + 1].Enable = bEnable;

                iPointNum += 2;
            }

            cFviImageView1.Refresh();
        }

        /// <summary>
        /// 検出閾値フォーカス変更
        /// </summary>
        private void numericUpDownThreshold_ValueChanged(object sender, EventArgs e)
        {
            // The control accepts -1 to 255, so 0 is the only value in between to reject. It is
            // turned into -1 and the allowed range is reported. The resulting second ValueChanged
            // sees -1, so it does not loop.
            if (((int)numericUpDownThreshold.Value) == 0)
            {
                numericUpDownThreshold.Value = -1;
                MessageBox.Show("範囲:-1,1～255", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// 検出線表示（複数）
        /// </summary>
        private void fnLinesDisplay()
        {
            // Rebuilds the whole preview from the current box, line count and scan direction each
            // time it is called.
            m_overlay_box.Figures.Clear();
            m_lines.Clear();
            // The spacing puts the first and last lines on the box edges. For example, a
            // 100-pixel-high box with 5 lines gives a spacing of 25, so lines sit at offsets 0,
            // 25, 50, 75 and 100.
            double dDivx = m_box.Width / ((int)numericUpDownNumber.Value - 1);
            double dDivy = m_box.Height / ((int)numericUpDownNumber.Value - 1);
            for (int iNo = 0; iNo < (int)numericUpDownNumber.Value; iNo++)
            {
                CFviGdiLineSegment lines = new CFviGdiLineSegment();
                lines.Pen.Color = Color.Yellow;
                // Directions 0 and 1 draw horizontal lines spread down the box; directions 2 and 3
                // draw vertical lines spread across it.
                switch (comboBoxScanDirection.SelectedIndex)
                {
                    case 0:
                    case 1:
                        lines.St = new CFviPoint(m_box.St.X + 1, m_box.St.Y + dDivy * iNo);
                        lines.Ed = new CFviPoint(m_box.Ed.X + 1, m_box.St.Y + dDivy * iNo);
                        break;
                    case 2:
                    case 3:
                        lines.St = new CFviPoint(m_box.St.X + dDivx * iNo, m_box.St.Y + 1);
                        lines.Ed = new CFviPoint(m_box.St.X + dDivx * iNo, m_box.Ed.Y + 1);
                        break;
                }
                m_lines.Add(lines);
            }

            for (int iNo = 0; iNo < m_lines.Count; iNo++)
            {
                m_overlay_box.Figures.Add(m_lines[iNo]);
            }

            // Markers sit at the midpoints of the two box sides parallel to the scan lines, angled
            // 0, 180, 90 or 270 for right, left, down or up. For the default box scanning right,
            // they land at (50,0) and (50,100).
            switch (comboBoxScanDirection.SelectedIndex)
            {
                case 0:
                    m_point1.X = m_box.St.X + ((m_box.Ed.X - m_box.St.X) / 2);
                    m_point1.Y = m_box.St.Y;
                    m_point1.Angle = new CFviAngle(0);
                    m_point2.X = m_box.St.X + ((m_box.Ed.X - m_box.St.X) / 2);
                    m_point2.Y = m_box.Ed.Y;
                    m_point2.Angle = new CFviAngle(0);
                    break;
                case 1:
                    m_point1.X = m_box.St.X + ((m_box.Ed.X - m_box.St.X) / 2);
                    m_point1.Y = m_box.St.Y;
                    m_point1.Angle = new CFviAngle(180);
                    m_point2.X = m_box.St.X + ((m_box.Ed.X - m_box.St.X) / 2);
                    m_point2.Y = m_box.Ed.Y;
                    m_point2.Angle = new CFviAngle(180);
                    break;
                case 2:
                    m_point1.X = m_box.St.X;
                    m_point1.Y = m_box.St.Y + ((m_box.Ed.Y - m_box.St.Y) / 2);
                    m_point1.Angle = new CFviAngle(90);
                    m_point2.X = m_box.Ed.X;
                    m_point2.Y = m_box.St.Y + ((m_box.Ed.Y - m_box.St.Y) / 2);
                    m_point2.Angle = new CFviAngle(90);
                    break;
                case 3:
                    m_point1.X = m_box.St.X;
                    m_point1.Y = m_box.St.Y + ((m_box.Ed.Y - m_box.St.Y) / 2);
                    m_point1.Angle = new CFviAngle(270);
                    m_point2.X = m_box.Ed.X;
                    m_point2.Y = m_box.St.Y + ((m_box.Ed.Y - m_box.St.Y) / 2);
                    m_point2.Angle = new CFviAngle(270);
                    break;
            }
            // Markers are added after the lines, so they are the last two figures of this overlay.
            m_overlay_box.Figures.Add(m_point1);
            m_overlay_box.Figures.Add(m_point2);
            cFviImageView1.Refresh();
        }

        /// <summary>
        /// ボックスの大きさが変わった場合の処理
        /// </summary>
        protected virtual void OnMouseMove(object sender, EventArgs e)
        {
            // Acts only while the figure overlay reports bGrip, so plain mouse movement over the
            // view leaves the results alone. A moved or resized box makes earlier results stale,
            // so they are cleared before the preview is redrawn.
            if (m_FigureOverlay.MouseInfo.bGrip == true)
            {
                m_overlay.Figures.Clear();
                listViewResult.Items.Clear();
                fnLinesDisplay();
            }
        }

        /// <summary>
        /// 検出線数フォーカス変更
        /// </summary>
        private void numericUpDownNumber_ValueChanged(object sender, EventArgs e)
        {
            // A new line count makes the previous results stale, so they are cleared along with
            // the list before the preview is rebuilt.
            m_overlay.Figures.Clear();
            listViewResult.Items.Clear();
            fnLinesDisplay();
        }

        /// <summary>
        /// 検出線方向
        /// </summary>
        private void comboBoxScanDirection_SelectionChangeCommitted(object sender, EventArgs e)
        {
            // Changing the direction likewise clears the results and redraws the preview;
            // fnBoxEdgeParamSet reads the index later, at detection time.
            m_overlay.Figures.Clear();
            listViewResult.Items.Clear();
            fnLinesDisplay();
        }

    }
}
