namespace BoxEdge
{
    partial class Form_BOX_EDGE_SAMPLE
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form_BOX_EDGE_SAMPLE));
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.comboBoxScanDirection = new System.Windows.Forms.ComboBox();
            this.numericUpDownNumber = new System.Windows.Forms.NumericUpDown();
            this.label9 = new System.Windows.Forms.Label();
            this.numericUpDownMaxThreshold = new System.Windows.Forms.NumericUpDown();
            this.label2 = new System.Windows.Forms.Label();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.label1 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.numericUpDownFoot = new System.Windows.Forms.NumericUpDown();
            this.numericUpDownLen = new System.Windows.Forms.NumericUpDown();
            this.comboBoxEdgeDirection = new System.Windows.Forms.ComboBox();
            this.label10 = new System.Windows.Forms.Label();
            this.numericUpDownAround = new System.Windows.Forms.NumericUpDown();
            this.numericUpDownLineWidth = new System.Windows.Forms.NumericUpDown();
            this.numericUpDownThreshold = new System.Windows.Forms.NumericUpDown();
            this.label8 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.buttonSaveImage = new System.Windows.Forms.Button();
            this.checkBoxAscope = new System.Windows.Forms.CheckBox();
            this.GroupBox3 = new System.Windows.Forms.GroupBox();
            this.buttonMinus = new System.Windows.Forms.Button();
            this.buttonPlus = new System.Windows.Forms.Button();
            this.buttonFit = new System.Windows.Forms.Button();
            this.buttonMag1 = new System.Windows.Forms.Button();
            this.buttonDetection = new System.Windows.Forms.Button();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.Labelμs = new System.Windows.Forms.Label();
            this.numericUpDownExposure = new System.Windows.Forms.NumericUpDown();
            this.comboBoxTrigger = new System.Windows.Forms.ComboBox();
            this.LabelVideoExposure = new System.Windows.Forms.Label();
            this.LabelTriggerMode = new System.Windows.Forms.Label();
            this.buttonLoadImageFile = new System.Windows.Forms.Button();
            this.textBoxTime = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.buttonGrabOne = new System.Windows.Forms.Button();
            this.splitContainer2 = new System.Windows.Forms.SplitContainer();
            this.listViewResult = new System.Windows.Forms.ListView();
            this.ColumnHeaderNo = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeaderX = new System.Windows.Forms.ColumnHeader();
            this.ColumnHeaderY = new System.Windows.Forms.ColumnHeader();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.cFviImageView1 = new FVIL.Forms.CFviImageView();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownNumber)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownMaxThreshold)).BeginInit();
            this.groupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownFoot)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownLen)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownAround)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownLineWidth)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownThreshold)).BeginInit();
            this.GroupBox3.SuspendLayout();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownExposure)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer2)).BeginInit();
            this.splitContainer2.Panel1.SuspendLayout();
            this.splitContainer2.Panel2.SuspendLayout();
            this.splitContainer2.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point(0, 0);
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.groupBox2);
            this.splitContainer1.Panel1.Controls.Add(this.buttonSaveImage);
            this.splitContainer1.Panel1.Controls.Add(this.checkBoxAscope);
            this.splitContainer1.Panel1.Controls.Add(this.GroupBox3);
            this.splitContainer1.Panel1.Controls.Add(this.buttonDetection);
            this.splitContainer1.Panel1.Controls.Add(this.groupBox1);
            this.splitContainer1.Panel1.Controls.Add(this.buttonLoadImageFile);
            this.splitContainer1.Panel1.Controls.Add(this.textBoxTime);
            this.splitContainer1.Panel1.Controls.Add(this.label4);
            this.splitContainer1.Panel1.Controls.Add(this.buttonGrabOne);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.splitContainer2);
            this.splitContainer1.Size = new System.Drawing.Size(853, 617);
            this.splitContainer1.SplitterDistance = 284;
            this.splitContainer1.TabIndex = 10;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.comboBoxScanDirection);
            this.groupBox2.Controls.Add(this.numericUpDownNumber);
            this.groupBox2.Controls.Add(this.label9);
            this.groupBox2.Controls.Add(this.numericUpDownMaxThreshold);
            this.groupBox2.Controls.Add(this.label2);
            this.groupBox2.Controls.Add(this.groupBox4);
            this.groupBox2.Controls.Add(this.comboBoxEdgeDirection);
            this.groupBox2.Controls.Add(this.label10);
            this.groupBox2.Controls.Add(this.numericUpDownAround);
            this.groupBox2.Controls.Add(this.numericUpDownLineWidth);
            this.groupBox2.Controls.Add(this.numericUpDownThreshold);
            this.groupBox2.Controls.Add(this.label8);
            this.groupBox2.Controls.Add(this.label7);
            this.groupBox2.Controls.Add(this.label6);
            this.groupBox2.Controls.Add(this.label5);
            this.groupBox2.Location = new System.Drawing.Point(12, 163);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(256, 311);
            this.groupBox2.TabIndex = 34;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Parameter";
            // 
            // comboBoxScanDirection
            // 
            this.comboBoxScanDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxScanDirection.FormattingEnabled = true;
            this.comboBoxScanDirection.Location = new System.Drawing.Point(150, 249);
            this.comboBoxScanDirection.Name = "comboBoxScanDirection";
            this.comboBoxScanDirection.Size = new System.Drawing.Size(91, 20);
            this.comboBoxScanDirection.TabIndex = 20;
            this.comboBoxScanDirection.SelectionChangeCommitted += new System.EventHandler(this.comboBoxScanDirection_SelectionChangeCommitted);
            // 
            // numericUpDownNumber
            // 
            this.numericUpDownNumber.Location = new System.Drawing.Point(150, 216);
            this.numericUpDownNumber.Maximum = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
            this.numericUpDownNumber.Minimum = new decimal(new int[] {
            3,
            0,
            0,
            0});
            this.numericUpDownNumber.Name = "numericUpDownNumber";
            this.numericUpDownNumber.Size = new System.Drawing.Size(91, 19);
            this.numericUpDownNumber.TabIndex = 13;
            this.numericUpDownNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDownNumber.Value = new decimal(new int[] {
            3,
            0,
            0,
            0});
            this.numericUpDownNumber.ValueChanged += new System.EventHandler(this.numericUpDownNumber_ValueChanged);
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(11, 218);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(59, 12);
            this.label9.TabIndex = 19;
            this.label9.Text = "検出線数：";
            // 
            // numericUpDownMaxThreshold
            // 
            this.numericUpDownMaxThreshold.Location = new System.Drawing.Point(150, 186);
            this.numericUpDownMaxThreshold.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericUpDownMaxThreshold.Name = "numericUpDownMaxThreshold";
            this.numericUpDownMaxThreshold.Size = new System.Drawing.Size(91, 19);
            this.numericUpDownMaxThreshold.TabIndex = 18;
            this.numericUpDownMaxThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDownMaxThreshold.Value = new decimal(new int[] {
            75,
            0,
            0,
            0});
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(11, 188);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(62, 12);
            this.label2.TabIndex = 17;
            this.label2.Text = "ピーク閾値：";
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.label1);
            this.groupBox4.Controls.Add(this.label3);
            this.groupBox4.Controls.Add(this.numericUpDownFoot);
            this.groupBox4.Controls.Add(this.numericUpDownLen);
            this.groupBox4.Location = new System.Drawing.Point(13, 73);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(237, 75);
            this.groupBox4.TabIndex = 16;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "微分フィルタモデル";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(18, 20);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(34, 12);
            this.label1.TabIndex = 0;
            this.label1.Text = "Foot：";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(18, 48);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(29, 12);
            this.label3.TabIndex = 2;
            this.label3.Text = "Len：";
            // 
            // numericUpDownFoot
            // 
            this.numericUpDownFoot.Location = new System.Drawing.Point(137, 18);
            this.numericUpDownFoot.Maximum = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
            this.numericUpDownFoot.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericUpDownFoot.Name = "numericUpDownFoot";
            this.numericUpDownFoot.Size = new System.Drawing.Size(91, 19);
            this.numericUpDownFoot.TabIndex = 10;
            this.numericUpDownFoot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDownFoot.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // numericUpDownLen
            // 
            this.numericUpDownLen.Location = new System.Drawing.Point(137, 46);
            this.numericUpDownLen.Maximum = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
            this.numericUpDownLen.Name = "numericUpDownLen";
            this.numericUpDownLen.Size = new System.Drawing.Size(91, 19);
            this.numericUpDownLen.TabIndex = 12;
            this.numericUpDownLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // comboBoxEdgeDirection
            // 
            this.comboBoxEdgeDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxEdgeDirection.FormattingEnabled = true;
            this.comboBoxEdgeDirection.Location = new System.Drawing.Point(150, 47);
            this.comboBoxEdgeDirection.Name = "comboBoxEdgeDirection";
            this.comboBoxEdgeDirection.Size = new System.Drawing.Size(91, 20);
            this.comboBoxEdgeDirection.TabIndex = 15;
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(11, 50);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(61, 12);
            this.label10.TabIndex = 14;
            this.label10.Text = "エッジ極性：";
            // 
            // numericUpDownAround
            // 
            this.numericUpDownAround.Location = new System.Drawing.Point(150, 18);
            this.numericUpDownAround.Maximum = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
            this.numericUpDownAround.Name = "numericUpDownAround";
            this.numericUpDownAround.Size = new System.Drawing.Size(91, 19);
            this.numericUpDownAround.TabIndex = 6;
            this.numericUpDownAround.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDownAround.Value = new decimal(new int[] {
            2,
            0,
            0,
            0});
            // 
            // numericUpDownLineWidth
            // 
            this.numericUpDownLineWidth.Location = new System.Drawing.Point(150, 154);
            this.numericUpDownLineWidth.Maximum = new decimal(new int[] {
            2147483647,
            0,
            0,
            0});
            this.numericUpDownLineWidth.Name = "numericUpDownLineWidth";
            this.numericUpDownLineWidth.Size = new System.Drawing.Size(91, 19);
            this.numericUpDownLineWidth.TabIndex = 5;
            this.numericUpDownLineWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // numericUpDownThreshold
            // 
            this.numericUpDownThreshold.Location = new System.Drawing.Point(150, 280);
            this.numericUpDownThreshold.Maximum = new decimal(new int[] {
            255,
            0,
            0,
            0});
            this.numericUpDownThreshold.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            -2147483648});
            this.numericUpDownThreshold.Name = "numericUpDownThreshold";
            this.numericUpDownThreshold.Size = new System.Drawing.Size(91, 19);
            this.numericUpDownThreshold.TabIndex = 4;
            this.numericUpDownThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDownThreshold.Value = new decimal(new int[] {
            1,
            0,
            0,
            -2147483648});
            this.numericUpDownThreshold.ValueChanged += new System.EventHandler(this.numericUpDownThreshold_ValueChanged);
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(11, 252);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(71, 12);
            this.label8.TabIndex = 3;
            this.label8.Text = "検出線方向：";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(11, 21);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(139, 12);
            this.label7.TabIndex = 2;
            this.label7.Text = "サブピクセル計算影響範囲：";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(11, 157);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(139, 12);
            this.label6.TabIndex = 1;
            this.label6.Text = "検出線プロジェクション片幅：";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(11, 282);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(85, 12);
            this.label5.TabIndex = 0;
            this.label5.Text = "エッジ検出閾値：";
            // 
            // buttonSaveImage
            // 
            this.buttonSaveImage.Location = new System.Drawing.Point(153, 575);
            this.buttonSaveImage.Name = "buttonSaveImage";
            this.buttonSaveImage.Size = new System.Drawing.Size(100, 30);
            this.buttonSaveImage.TabIndex = 33;
            this.buttonSaveImage.Text = "Save Image";
            this.buttonSaveImage.UseVisualStyleBackColor = true;
            this.buttonSaveImage.Click += new System.EventHandler(this.buttonSaveImage_Click);
            // 
            // checkBoxAscope
            // 
            this.checkBoxAscope.AutoSize = true;
            this.checkBoxAscope.Location = new System.Drawing.Point(27, 480);
            this.checkBoxAscope.Name = "checkBoxAscope";
            this.checkBoxAscope.Size = new System.Drawing.Size(62, 16);
            this.checkBoxAscope.TabIndex = 32;
            this.checkBoxAscope.Text = "Ascope";
            this.checkBoxAscope.UseVisualStyleBackColor = true;
            this.checkBoxAscope.CheckedChanged += new System.EventHandler(this.checkBoxAscope_CheckedChanged);
            // 
            // GroupBox3
            // 
            this.GroupBox3.Controls.Add(this.buttonMinus);
            this.GroupBox3.Controls.Add(this.buttonPlus);
            this.GroupBox3.Controls.Add(this.buttonFit);
            this.GroupBox3.Controls.Add(this.buttonMag1);
            this.GroupBox3.Location = new System.Drawing.Point(12, 502);
            this.GroupBox3.Name = "GroupBox3";
            this.GroupBox3.Size = new System.Drawing.Size(256, 62);
            this.GroupBox3.TabIndex = 31;
            this.GroupBox3.TabStop = false;
            this.GroupBox3.Text = "Display Size";
            // 
            // buttonMinus
            // 
            this.buttonMinus.Location = new System.Drawing.Point(194, 21);
            this.buttonMinus.Name = "buttonMinus";
            this.buttonMinus.Size = new System.Drawing.Size(47, 31);
            this.buttonMinus.TabIndex = 3;
            this.buttonMinus.Text = "－";
            this.buttonMinus.UseVisualStyleBackColor = true;
            this.buttonMinus.Click += new System.EventHandler(this.buttonMinus_Click);
            // 
            // buttonPlus
            // 
            this.buttonPlus.Location = new System.Drawing.Point(134, 21);
            this.buttonPlus.Name = "buttonPlus";
            this.buttonPlus.Size = new System.Drawing.Size(47, 31);
            this.buttonPlus.TabIndex = 2;
            this.buttonPlus.Text = "＋";
            this.buttonPlus.UseVisualStyleBackColor = true;
            this.buttonPlus.Click += new System.EventHandler(this.buttonPlus_Click);
            // 
            // buttonFit
            // 
            this.buttonFit.Location = new System.Drawing.Point(76, 21);
            this.buttonFit.Name = "buttonFit";
            this.buttonFit.Size = new System.Drawing.Size(47, 31);
            this.buttonFit.TabIndex = 1;
            this.buttonFit.Text = "Fit";
            this.buttonFit.UseVisualStyleBackColor = true;
            this.buttonFit.Click += new System.EventHandler(this.buttonFit_Click);
            // 
            // buttonMag1
            // 
            this.buttonMag1.Location = new System.Drawing.Point(18, 21);
            this.buttonMag1.Name = "buttonMag1";
            this.buttonMag1.Size = new System.Drawing.Size(47, 31);
            this.buttonMag1.TabIndex = 0;
            this.buttonMag1.Text = "x１";
            this.buttonMag1.UseVisualStyleBackColor = true;
            this.buttonMag1.Click += new System.EventHandler(this.buttonMag1_Click);
            // 
            // buttonDetection
            // 
            this.buttonDetection.Location = new System.Drawing.Point(30, 575);
            this.buttonDetection.Name = "buttonDetection";
            this.buttonDetection.Size = new System.Drawing.Size(100, 30);
            this.buttonDetection.TabIndex = 30;
            this.buttonDetection.Text = "エッジ検出実行";
            this.buttonDetection.UseVisualStyleBackColor = true;
            this.buttonDetection.Click += new System.EventHandler(this.buttonDetection_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.Labelμs);
            this.groupBox1.Controls.Add(this.numericUpDownExposure);
            this.groupBox1.Controls.Add(this.comboBoxTrigger);
            this.groupBox1.Controls.Add(this.LabelVideoExposure);
            this.groupBox1.Controls.Add(this.LabelTriggerMode);
            this.groupBox1.Location = new System.Drawing.Point(12, 57);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(256, 100);
            this.groupBox1.TabIndex = 29;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Board";
            // 
            // Labelμs
            // 
            this.Labelμs.AutoSize = true;
            this.Labelμs.Location = new System.Drawing.Point(218, 76);
            this.Labelμs.Name = "Labelμs";
            this.Labelμs.Size = new System.Drawing.Size(23, 12);
            this.Labelμs.TabIndex = 11;
            this.Labelμs.Text = "μs";
            // 
            // numericUpDownExposure
            // 
            this.numericUpDownExposure.Location = new System.Drawing.Point(121, 54);
            this.numericUpDownExposure.Maximum = new decimal(new int[] {
            3276750,
            0,
            0,
            0});
            this.numericUpDownExposure.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericUpDownExposure.Name = "numericUpDownExposure";
            this.numericUpDownExposure.Size = new System.Drawing.Size(120, 19);
            this.numericUpDownExposure.TabIndex = 9;
            this.numericUpDownExposure.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDownExposure.ThousandsSeparator = true;
            this.numericUpDownExposure.Value = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericUpDownExposure.ValueChanged += new System.EventHandler(this.numericUpDownExposure_ValueChanged);
            // 
            // comboBoxTrigger
            // 
            this.comboBoxTrigger.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxTrigger.FormattingEnabled = true;
            this.comboBoxTrigger.Location = new System.Drawing.Point(121, 21);
            this.comboBoxTrigger.Name = "comboBoxTrigger";
            this.comboBoxTrigger.Size = new System.Drawing.Size(120, 20);
            this.comboBoxTrigger.TabIndex = 8;
            this.comboBoxTrigger.SelectionChangeCommitted += new System.EventHandler(this.comboBoxTrigger_SelectionChangeCommitted);
            // 
            // LabelVideoExposure
            // 
            this.LabelVideoExposure.AutoSize = true;
            this.LabelVideoExposure.Location = new System.Drawing.Point(13, 56);
            this.LabelVideoExposure.Name = "LabelVideoExposure";
            this.LabelVideoExposure.Size = new System.Drawing.Size(91, 12);
            this.LabelVideoExposure.TabIndex = 10;
            this.LabelVideoExposure.Text = "Video Exposure：";
            // 
            // LabelTriggerMode
            // 
            this.LabelTriggerMode.AutoSize = true;
            this.LabelTriggerMode.Location = new System.Drawing.Point(13, 24);
            this.LabelTriggerMode.Name = "LabelTriggerMode";
            this.LabelTriggerMode.Size = new System.Drawing.Size(78, 12);
            this.LabelTriggerMode.TabIndex = 7;
            this.LabelTriggerMode.Text = "Trigger Mode：";
            // 
            // buttonLoadImageFile
            // 
            this.buttonLoadImageFile.Location = new System.Drawing.Point(194, 12);
            this.buttonLoadImageFile.Name = "buttonLoadImageFile";
            this.buttonLoadImageFile.Size = new System.Drawing.Size(85, 31);
            this.buttonLoadImageFile.TabIndex = 28;
            this.buttonLoadImageFile.Text = "LoadFile";
            this.buttonLoadImageFile.UseVisualStyleBackColor = true;
            this.buttonLoadImageFile.Click += new System.EventHandler(this.buttonLoadImageFile_Click);
            // 
            // textBoxTime
            // 
            this.textBoxTime.Location = new System.Drawing.Point(12, 18);
            this.textBoxTime.Name = "textBoxTime";
            this.textBoxTime.ReadOnly = true;
            this.textBoxTime.Size = new System.Drawing.Size(65, 19);
            this.textBoxTime.TabIndex = 26;
            this.textBoxTime.TabStop = false;
            this.textBoxTime.Text = "0";
            this.textBoxTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(77, 25);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(20, 12);
            this.label4.TabIndex = 27;
            this.label4.Text = "ms";
            // 
            // buttonGrabOne
            // 
            this.buttonGrabOne.Location = new System.Drawing.Point(103, 12);
            this.buttonGrabOne.Name = "buttonGrabOne";
            this.buttonGrabOne.Size = new System.Drawing.Size(85, 31);
            this.buttonGrabOne.TabIndex = 25;
            this.buttonGrabOne.Text = "Grab One";
            this.buttonGrabOne.UseVisualStyleBackColor = true;
            this.buttonGrabOne.Click += new System.EventHandler(this.buttonGrabOne_Click);
            // 
            // splitContainer2
            // 
            this.splitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer2.Location = new System.Drawing.Point(0, 0);
            this.splitContainer2.Name = "splitContainer2";
            this.splitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // splitContainer2.Panel1
            // 
            this.splitContainer2.Panel1.Controls.Add(this.cFviImageView1);
            // 
            // splitContainer2.Panel2
            // 
            this.splitContainer2.Panel2.Controls.Add(this.listViewResult);
            this.splitContainer2.Size = new System.Drawing.Size(565, 617);
            this.splitContainer2.SplitterDistance = 451;
            this.splitContainer2.TabIndex = 2;
            // 
            // listViewResult
            // 
            this.listViewResult.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.listViewResult.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.ColumnHeaderNo,
            this.ColumnHeaderX,
            this.ColumnHeaderY});
            this.listViewResult.FullRowSelect = true;
            this.listViewResult.GridLines = true;
            this.listViewResult.HoverSelection = true;
            this.listViewResult.Location = new System.Drawing.Point(3, 3);
            this.listViewResult.Name = "listViewResult";
            this.listViewResult.Size = new System.Drawing.Size(559, 156);
            this.listViewResult.TabIndex = 2;
            this.listViewResult.UseCompatibleStateImageBehavior = false;
            this.listViewResult.View = System.Windows.Forms.View.Details;
            this.listViewResult.MouseUp += new System.Windows.Forms.MouseEventHandler(this.listViewResult_MouseUp);
            // 
            // ColumnHeaderNo
            // 
            this.ColumnHeaderNo.Text = "No";
            this.ColumnHeaderNo.Width = 47;
            // 
            // ColumnHeaderX
            // 
            this.ColumnHeaderX.Text = "X";
            this.ColumnHeaderX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.ColumnHeaderX.Width = 80;
            // 
            // ColumnHeaderY
            // 
            this.ColumnHeaderY.Text = "Y";
            this.ColumnHeaderY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.ColumnHeaderY.Width = 80;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // cFviImageView1
            // 
            this.cFviImageView1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cFviImageView1.Display = ((FVIL.GDI.CFviDisplay)(resources.GetObject("cFviImageView1.Display")));
            this.cFviImageView1.Location = new System.Drawing.Point(0, 0);
            this.cFviImageView1.Name = "cFviImageView1";
            this.cFviImageView1.Size = new System.Drawing.Size(565, 448);
            this.cFviImageView1.TabIndex = 0;
            // 
            // Form_BOX_EDGE_SAMPLE
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(853, 617);
            this.Controls.Add(this.splitContainer1);
            this.Name = "Form_BOX_EDGE_SAMPLE";
            this.Text = "Box Edge Sample";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Form_BOX_EDGE_SAMPLE_FormClosed);
            this.Load += new System.EventHandler(this.Form_BOX_EDGE_SAMPLE_Load);
            this.Shown += new System.EventHandler(this.Form_BOX_EDGE_SAMPLE_Shown);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel1.PerformLayout();
            this.splitContainer1.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
            this.splitContainer1.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownNumber)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownMaxThreshold)).EndInit();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownFoot)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownLen)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownAround)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownLineWidth)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownThreshold)).EndInit();
            this.GroupBox3.ResumeLayout(false);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDownExposure)).EndInit();
            this.splitContainer2.Panel1.ResumeLayout(false);
            this.splitContainer2.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer2)).EndInit();
            this.splitContainer2.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private FVIL.Forms.CFviImageView cFviImageView1;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.Button buttonLoadImageFile;
        internal System.Windows.Forms.TextBox textBoxTime;
        internal System.Windows.Forms.Label label4;
        internal System.Windows.Forms.Button buttonGrabOne;
        private System.Windows.Forms.SplitContainer splitContainer2;
        private System.Windows.Forms.GroupBox groupBox1;
        internal System.Windows.Forms.Label Labelμs;
        internal System.Windows.Forms.NumericUpDown numericUpDownExposure;
        internal System.Windows.Forms.ComboBox comboBoxTrigger;
        internal System.Windows.Forms.Label LabelVideoExposure;
        internal System.Windows.Forms.Label LabelTriggerMode;
        internal System.Windows.Forms.ListView listViewResult;
        internal System.Windows.Forms.ColumnHeader ColumnHeaderNo;
        internal System.Windows.Forms.ColumnHeader ColumnHeaderX;
        internal System.Windows.Forms.ColumnHeader ColumnHeaderY;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private System.Windows.Forms.Button buttonDetection;
        internal System.Windows.Forms.GroupBox GroupBox3;
        internal System.Windows.Forms.Button buttonMinus;
        internal System.Windows.Forms.Button buttonPlus;
        internal System.Windows.Forms.Button buttonFit;
        internal System.Windows.Forms.Button buttonMag1;
        internal System.Windows.Forms.CheckBox checkBoxAscope;
        private System.Windows.Forms.Button buttonSaveImage;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.NumericUpDown numericUpDownLineWidth;
        private System.Windows.Forms.NumericUpDown numericUpDownThreshold;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.NumericUpDown numericUpDownAround;
        private System.Windows.Forms.NumericUpDown numericUpDownLen;
        private System.Windows.Forms.NumericUpDown numericUpDownFoot;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.ComboBox comboBoxEdgeDirection;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.NumericUpDown numericUpDownMaxThreshold;
        private System.Windows.Forms.NumericUpDown numericUpDownNumber;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.ComboBox comboBoxScanDirection;
    }
}
