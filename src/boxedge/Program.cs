/*
 * Runs Form_BOX_EDGE_SAMPLE as the main window; Windows Forms needs the STA thread.
 */
using System.Windows.Forms;

namespace BoxEdge
{
    static class Program
    {
        [System.STAThread]
        static void Main()
        {
            Application.Run(new Form_BOX_EDGE_SAMPLE());
        }
    }
}
