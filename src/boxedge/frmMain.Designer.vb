Namespace boxedge
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtHPitch = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnApplyChanges = New System.Windows.Forms.Button
        Me.btnSetScanWnd = New System.Windows.Forms.Button
        Me.txtLineWidth = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtThreshold = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbColor = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnGrab = New System.Windows.Forms.Button
        Me.btnLoadImage = New System.Windows.Forms.Button
        Me.btnExecute = New System.Windows.Forms.Button
        Me.btnSaveImage = New System.Windows.Forms.Button
        Me.txtVPitch = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtVLineNum = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtHLineNum = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtInfo = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.AxFvxEdge1 = New AxFVXCOMEDGELib.AxFvxEdge
        Me.AxFvxROI1 = New AxFVXCOMROILib.AxFvxROI
        Me.AxFvxPerformanceCounter1 = New AxFVXCOMPERFORMANCECOUNTERLib.AxFvxPerformanceCounter
        Me.AxFvxVideo1 = New AxFVXCOMVIDEOLib.AxFvxVideo
        Me.AxFvxImage1 = New AxFVXCOMIMAGELib.AxFvxImage
        Me.AxFvxFileAccess1 = New AxFVXCOMFILEACCESSLib.AxFvxFileAccess
        Me.AxFvxDisplayEx1 = New AxFVXCOMDISPLAYEXLib.AxFvxDisplayEx
        Me.GroupBox1.SuspendLayout()
        CType(Me.AxFvxEdge1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFvxROI1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFvxPerformanceCounter1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFvxVideo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFvxImage1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFvxFileAccess1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFvxDisplayEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtVLineNum)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtHLineNum)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtVPitch)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtHPitch)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnApplyChanges)
        Me.GroupBox1.Controls.Add(Me.btnSetScanWnd)
        Me.GroupBox1.Controls.Add(Me.txtLineWidth)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtThreshold)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbColor)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 55)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(241, 251)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "エッジ計測"
        '
        'txtHPitch
        '
        Me.txtHPitch.Location = New System.Drawing.Point(82, 115)
        Me.txtHPitch.Name = "txtHPitch"
        Me.txtHPitch.Size = New System.Drawing.Size(30, 19)
        Me.txtHPitch.TabIndex = 13
        Me.txtHPitch.Text = "10"
        Me.txtHPitch.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "横ピッチ"
        '
        'btnApplyChanges
        '
        Me.btnApplyChanges.Location = New System.Drawing.Point(129, 215)
        Me.btnApplyChanges.Name = "btnApplyChanges"
        Me.btnApplyChanges.Size = New System.Drawing.Size(106, 30)
        Me.btnApplyChanges.TabIndex = 11
        Me.btnApplyChanges.Text = "更新"
        Me.btnApplyChanges.UseVisualStyleBackColor = True
        '
        'btnSetScanWnd
        '
        Me.btnSetScanWnd.Location = New System.Drawing.Point(6, 215)
        Me.btnSetScanWnd.Name = "btnSetScanWnd"
        Me.btnSetScanWnd.Size = New System.Drawing.Size(106, 30)
        Me.btnSetScanWnd.TabIndex = 10
        Me.btnSetScanWnd.Text = "範囲設定"
        Me.btnSetScanWnd.UseVisualStyleBackColor = True
        '
        'txtLineWidth
        '
        Me.txtLineWidth.Location = New System.Drawing.Point(89, 72)
        Me.txtLineWidth.Name = "txtLineWidth"
        Me.txtLineWidth.Size = New System.Drawing.Size(57, 19)
        Me.txtLineWidth.TabIndex = 9
        Me.txtLineWidth.Text = "0"
        Me.txtLineWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(52, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "片幅"
        '
        'txtThreshold
        '
        Me.txtThreshold.Location = New System.Drawing.Point(89, 47)
        Me.txtThreshold.Name = "txtThreshold"
        Me.txtThreshold.Size = New System.Drawing.Size(57, 19)
        Me.txtThreshold.TabIndex = 7
        Me.txtThreshold.Text = "40"
        Me.txtThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(52, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "閾値"
        '
        'cmbColor
        '
        Me.cmbColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColor.FormattingEnabled = True
        Me.cmbColor.Location = New System.Drawing.Point(89, 21)
        Me.cmbColor.Name = "cmbColor"
        Me.cmbColor.Size = New System.Drawing.Size(146, 20)
        Me.cmbColor.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "対象物の色"
        '
        'btnGrab
        '
        Me.btnGrab.Location = New System.Drawing.Point(12, 12)
        Me.btnGrab.Name = "btnGrab"
        Me.btnGrab.Size = New System.Drawing.Size(112, 37)
        Me.btnGrab.TabIndex = 12
        Me.btnGrab.Text = "取込"
        Me.btnGrab.UseVisualStyleBackColor = True
        '
        'btnLoadImage
        '
        Me.btnLoadImage.Location = New System.Drawing.Point(141, 12)
        Me.btnLoadImage.Name = "btnLoadImage"
        Me.btnLoadImage.Size = New System.Drawing.Size(112, 37)
        Me.btnLoadImage.TabIndex = 13
        Me.btnLoadImage.Text = "画像ファイル読込"
        Me.btnLoadImage.UseVisualStyleBackColor = True
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(135, 312)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(112, 37)
        Me.btnExecute.TabIndex = 14
        Me.btnExecute.Text = "実行"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'btnSaveImage
        '
        Me.btnSaveImage.Location = New System.Drawing.Point(135, 355)
        Me.btnSaveImage.Name = "btnSaveImage"
        Me.btnSaveImage.Size = New System.Drawing.Size(112, 37)
        Me.btnSaveImage.TabIndex = 15
        Me.btnSaveImage.Text = "画像ファイル保存"
        Me.btnSaveImage.UseVisualStyleBackColor = True
        '
        'txtVPitch
        '
        Me.txtVPitch.Location = New System.Drawing.Point(82, 140)
        Me.txtVPitch.Name = "txtVPitch"
        Me.txtVPitch.Size = New System.Drawing.Size(30, 19)
        Me.txtVPitch.TabIndex = 15
        Me.txtVPitch.Text = "10"
        Me.txtVPitch.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 143)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 12)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "縦ピッチ"
        '
        'txtVLineNum
        '
        Me.txtVLineNum.Location = New System.Drawing.Point(175, 140)
        Me.txtVLineNum.Name = "txtVLineNum"
        Me.txtVLineNum.Size = New System.Drawing.Size(30, 19)
        Me.txtVLineNum.TabIndex = 19
        Me.txtVLineNum.Text = "21"
        Me.txtVLineNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(127, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "縦本数"
        '
        'txtHLineNum
        '
        Me.txtHLineNum.Location = New System.Drawing.Point(175, 115)
        Me.txtHLineNum.Name = "txtHLineNum"
        Me.txtHLineNum.Size = New System.Drawing.Size(30, 19)
        Me.txtHLineNum.TabIndex = 17
        Me.txtHLineNum.Text = "9"
        Me.txtHLineNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(127, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "横本数"
        '
        'txtInfo
        '
        Me.txtInfo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtInfo.Location = New System.Drawing.Point(141, 470)
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.Size = New System.Drawing.Size(106, 19)
        Me.txtInfo.TabIndex = 17
        Me.txtInfo.Text = "0"
        Me.txtInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(82, 473)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "実行時間"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(20, 174)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(209, 28)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "画面上でクリック＆ドラッグすると検出線が移動できます。"
        '
        'AxFvxEdge1
        '
        Me.AxFvxEdge1.Enabled = True
        Me.AxFvxEdge1.Location = New System.Drawing.Point(469, 478)
        Me.AxFvxEdge1.Name = "AxFvxEdge1"
        Me.AxFvxEdge1.OcxState = CType(resources.GetObject("AxFvxEdge1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFvxEdge1.Size = New System.Drawing.Size(32, 32)
        Me.AxFvxEdge1.TabIndex = 23
        '
        'AxFvxROI1
        '
        Me.AxFvxROI1.Enabled = True
        Me.AxFvxROI1.Location = New System.Drawing.Point(431, 478)
        Me.AxFvxROI1.Name = "AxFvxROI1"
        Me.AxFvxROI1.OcxState = CType(resources.GetObject("AxFvxROI1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFvxROI1.Size = New System.Drawing.Size(32, 32)
        Me.AxFvxROI1.TabIndex = 22
        '
        'AxFvxPerformanceCounter1
        '
        Me.AxFvxPerformanceCounter1.Enabled = True
        Me.AxFvxPerformanceCounter1.Location = New System.Drawing.Point(393, 478)
        Me.AxFvxPerformanceCounter1.Name = "AxFvxPerformanceCounter1"
        Me.AxFvxPerformanceCounter1.OcxState = CType(resources.GetObject("AxFvxPerformanceCounter1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFvxPerformanceCounter1.Size = New System.Drawing.Size(32, 32)
        Me.AxFvxPerformanceCounter1.TabIndex = 21
        '
        'AxFvxVideo1
        '
        Me.AxFvxVideo1.Enabled = True
        Me.AxFvxVideo1.Location = New System.Drawing.Point(355, 478)
        Me.AxFvxVideo1.Name = "AxFvxVideo1"
        Me.AxFvxVideo1.OcxState = CType(resources.GetObject("AxFvxVideo1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFvxVideo1.Size = New System.Drawing.Size(32, 32)
        Me.AxFvxVideo1.TabIndex = 20
        '
        'AxFvxImage1
        '
        Me.AxFvxImage1.Enabled = True
        Me.AxFvxImage1.Location = New System.Drawing.Point(317, 478)
        Me.AxFvxImage1.Name = "AxFvxImage1"
        Me.AxFvxImage1.OcxState = CType(resources.GetObject("AxFvxImage1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFvxImage1.Size = New System.Drawing.Size(32, 32)
        Me.AxFvxImage1.TabIndex = 19
        '
        'AxFvxFileAccess1
        '
        Me.AxFvxFileAccess1.Enabled = True
        Me.AxFvxFileAccess1.Location = New System.Drawing.Point(279, 478)
        Me.AxFvxFileAccess1.Name = "AxFvxFileAccess1"
        Me.AxFvxFileAccess1.OcxState = CType(resources.GetObject("AxFvxFileAccess1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFvxFileAccess1.Size = New System.Drawing.Size(32, 32)
        Me.AxFvxFileAccess1.TabIndex = 18
        '
        'AxFvxDisplayEx1
        '
        Me.AxFvxDisplayEx1.Enabled = True
        Me.AxFvxDisplayEx1.Location = New System.Drawing.Point(259, 12)
        Me.AxFvxDisplayEx1.Name = "AxFvxDisplayEx1"
        Me.AxFvxDisplayEx1.OcxState = CType(resources.GetObject("AxFvxDisplayEx1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFvxDisplayEx1.Size = New System.Drawing.Size(529, 497)
        Me.AxFvxDisplayEx1.TabIndex = 0
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 518)
        Me.Controls.Add(Me.AxFvxEdge1)
        Me.Controls.Add(Me.AxFvxROI1)
        Me.Controls.Add(Me.AxFvxPerformanceCounter1)
        Me.Controls.Add(Me.AxFvxVideo1)
        Me.Controls.Add(Me.AxFvxImage1)
        Me.Controls.Add(Me.AxFvxFileAccess1)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnSaveImage)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.btnLoadImage)
        Me.Controls.Add(Me.btnGrab)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.AxFvxDisplayEx1)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FVXサンプル - 四角いワークのエッジ計測"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.AxFvxEdge1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFvxROI1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFvxPerformanceCounter1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFvxVideo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFvxImage1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFvxFileAccess1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFvxDisplayEx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AxFvxDisplayEx1 As AxFVXCOMDISPLAYEXLib.AxFvxDisplayEx
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetScanWnd As System.Windows.Forms.Button
    Friend WithEvents txtLineWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtThreshold As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGrab As System.Windows.Forms.Button
    Friend WithEvents btnLoadImage As System.Windows.Forms.Button
    Friend WithEvents btnApplyChanges As System.Windows.Forms.Button
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents btnSaveImage As System.Windows.Forms.Button
    Friend WithEvents txtHPitch As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtVLineNum As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtHLineNum As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtVPitch As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents AxFvxFileAccess1 As AxFVXCOMFILEACCESSLib.AxFvxFileAccess
    Friend WithEvents AxFvxImage1 As AxFVXCOMIMAGELib.AxFvxImage
    Friend WithEvents AxFvxVideo1 As AxFVXCOMVIDEOLib.AxFvxVideo
    Friend WithEvents AxFvxPerformanceCounter1 As AxFVXCOMPERFORMANCECOUNTERLib.AxFvxPerformanceCounter
    Friend WithEvents AxFvxROI1 As AxFVXCOMROILib.AxFvxROI
    Friend WithEvents AxFvxEdge1 As AxFVXCOMEDGELib.AxFvxEdge

End Class
End Namespace
