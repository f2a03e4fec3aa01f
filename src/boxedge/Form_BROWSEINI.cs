/*
 * Collects the user's choice between a camera ini file and image files alone; the caller reads
 * strIniFilePath and UseFileFlg after ShowDialog returns. A file picked in the browse dialog goes
 * through the text box, so it meets the same existence check as typed text.
 */
using System;
using System.Windows.Forms;

namespace Box_Edge_Sample
{
    /// <summary>
    /// カメラの ini ファイル指定。OK は ini ファイルがあるときだけ押せる。
    /// 「画像ファイルのみ」は UseFileFlg を true にして閉じ、Cancel は UseFileFlg を false のまま閉じる。
    /// </summary>
    public partial class Form_BROWSEINI : Form
    {
        public string strIniFilePath = "";
        public bool UseFileFlg = false;

        public Form_BROWSEINI()
        {
            InitializeComponent();
        }

        private void textBoxIniFile_TextChanged(object sender, EventArgs e)
        {
            // This runs on every change of the text, so an empty or half-typed path keeps OK
            // disabled.
            buttonOK.Enabled = System.IO.File.Exists(textBoxIniFile.Text);
        }

        private void buttonBrowse_Click(object sender, EventArgs e)
        {
            if (openFileDialogIni.ShowDialog(this) == DialogResult.OK)
            {
                textBoxIniFile.Text = openFileDialogIni.FileName;
            }
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            strIniFilePath = textBoxIniFile.Text;
            UseFileFlg = false;
            // Setting DialogResult closes the modal form and becomes ShowDialog's return value.
            this.DialogResult = DialogResult.OK;
        }

        private void buttonUseFile_Click(object sender, EventArgs e)
        {
            strIniFilePath = "";
            UseFileFlg = true;
            this.DialogResult = DialogResult.OK;
        }

        private void buttonCancel_Click(object sender, EventArgs e)
        {
            strIniFilePath = "";
            UseFileFlg = false;
            this.DialogResult = DialogResult.Cancel;
        }
    }
}
