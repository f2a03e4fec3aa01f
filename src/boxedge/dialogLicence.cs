using System.Windows.Forms;

namespace Box_Edge_Sample
{
    /// <summary>
    /// ライセンス確認。同意すると OK、それ以外（同意しない・閉じる）は Cancel を返し、メイン画面は閉じる。
    /// </summary>
    public partial class dialogLicence : Form
    {
        public dialogLicence()
        {
            InitializeComponent();
        }
    }
}
