namespace Box_Edge_Sample
{
    partial class Form_BROWSEINI
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        private void InitializeComponent()
        {
            this.labelIniFile = new System.Windows.Forms.Label();
            this.textBoxIniFile = new System.Windows.Forms.TextBox();
            this.buttonBrowse = new System.Windows.Forms.Button();
            this.buttonOK = new System.Windows.Forms.Button();
            this.buttonUseFile = new System.Windows.Forms.Button();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.openFileDialogIni = new System.Windows.Forms.OpenFileDialog();
            this.SuspendLayout();
            // 
            // labelIniFile
            // 
            this.labelIniFile.AutoSize = true;
            this.labelIniFile.Location = new System.Drawing.Point(12, 15);
            this.labelIniFile.Name = "labelIniFile";
            this.labelIniFile.Size = new System.Drawing.Size(120, 12);
            this.labelIniFile.TabIndex = 0;
            this.labelIniFile.Text = "カメラの ini ファイル：";
            // 
            // textBoxIniFile
            // 
            this.textBoxIniFile.Location = new System.Drawing.Point(12, 36);
            this.textBoxIniFile.Name = "textBoxIniFile";
            this.textBoxIniFile.Size = new System.Drawing.Size(330, 19);
            this.textBoxIniFile.TabIndex = 1;
            this.textBoxIniFile.TextChanged += new System.EventHandler(this.textBoxIniFile_TextChanged);
            // 
            // buttonBrowse
            // 
            this.buttonBrowse.Location = new System.Drawing.Point(348, 34);
            this.buttonBrowse.Name = "buttonBrowse";
            this.buttonBrowse.Size = new System.Drawing.Size(75, 23);
            this.buttonBrowse.TabIndex = 2;
            this.buttonBrowse.Text = "参照...";
            this.buttonBrowse.UseVisualStyleBackColor = true;
            this.buttonBrowse.Click += new System.EventHandler(this.buttonBrowse_Click);
            // 
            // buttonOK
            // 
            this.buttonOK.Enabled = false;
            this.buttonOK.Location = new System.Drawing.Point(12, 70);
            this.buttonOK.Name = "buttonOK";
            this.buttonOK.Size = new System.Drawing.Size(90, 30);
            this.buttonOK.TabIndex = 3;
            this.buttonOK.Text = "OK";
            this.buttonOK.UseVisualStyleBackColor = true;
            this.buttonOK.Click += new System.EventHandler(this.buttonOK_Click);
            // 
            // buttonUseFile
            // 
            this.buttonUseFile.Location = new System.Drawing.Point(108, 70);
            this.buttonUseFile.Name = "buttonUseFile";
            this.buttonUseFile.Size = new System.Drawing.Size(219, 30);
            this.buttonUseFile.TabIndex = 4;
            this.buttonUseFile.Text = "画像ファイルのみ使用";
            this.buttonUseFile.UseVisualStyleBackColor = true;
            this.buttonUseFile.Click += new System.EventHandler(this.buttonUseFile_Click);
            // 
            // buttonCancel
            // 
            this.buttonCancel.Location = new System.Drawing.Point(333, 70);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new System.Drawing.Size(90, 30);
            this.buttonCancel.TabIndex = 5;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
            // 
            // openFileDialogIni
            // 
            this.openFileDialogIni.Filter = "ini ファイル (*.ini)|*.ini|すべてのファイル (*.*)|*.*";
            // 
            // Form_BROWSEINI
            // 
            this.AcceptButton = this.buttonOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(435, 112);
            this.Controls.Add(this.labelIniFile);
            this.Controls.Add(this.textBoxIniFile);
            this.Controls.Add(this.buttonBrowse);
            this.Controls.Add(this.buttonOK);
            this.Controls.Add(this.buttonUseFile);
            this.Controls.Add(this.buttonCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Form_BROWSEINI";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "ini ファイルの選択";
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label labelIniFile;
        private System.Windows.Forms.TextBox textBoxIniFile;
        private System.Windows.Forms.Button buttonBrowse;
        private System.Windows.Forms.Button buttonOK;
        private System.Windows.Forms.Button buttonUseFile;
        private System.Windows.Forms.Button buttonCancel;
        private System.Windows.Forms.OpenFileDialog openFileDialogIni;
    }
}
