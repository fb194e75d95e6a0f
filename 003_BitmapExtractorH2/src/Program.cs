/*
 * Starts the extractor's main window only after confirming that six supporting DLLs sit beside the
 * executable. The checks run in a fixed order and stop at the first missing file, so only that one
 * is reported and Main returns without ever opening MainForm.
 */
using System;
using System.Windows.Forms;

namespace Bitmap_Extractor_H2
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main()
        {
            // Both calls must happen before any form is created, because
            // SetCompatibleTextRenderingDefault throws once a window exists.
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            // Application.StartupPath is the executable's folder, so the DLLs are looked for
            // there, not in the current working directory.
            if(!System.IO.File.Exists(Application.StartupPath + "\\HaloBitmapInterface.dll"))
            {
                // Each failing branch only shows a message; nothing follows the chain, so the
                // process ends once the dialog is closed.
                MessageBox.Show("HaloBitmapInterface.dll is missing. The program will now close.",
                "Missing File.",MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            else if(!System.IO.File.Exists(Application.StartupPath + "\\DevIL.dll"))
            {
                MessageBox.Show("DevIL.dll is missing. The program will now close.",
                "Missing File.",MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            else if(!System.IO.File.Exists(Application.StartupPath + "\\ILU.dll"))
            {
                MessageBox.Show("ILU.dll is missing. The program will now close.",
                "Missing File.",MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            else if(!System.IO.File.Exists(Application.StartupPath + "\\ILUT.dll"))
            {
                MessageBox.Show("ILUT.dll is missing. The program will now close.",
                "Missing File.",MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            else if(!System.IO.File.Exists(Application.StartupPath + "\\TagInterfaceV2.dll"))
            {
                MessageBox.Show("TagInterfaceV2.dll is missing. The program will now close.",
                "Missing File.",MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            else if(!System.IO.File.Exists(Application.StartupPath + "\\Tao.DevIl.dll"))
            {
                MessageBox.Show("Tao.DevIl.dll is missing. The program will now close.",
                "Missing File.",MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            else
                Application.Run(new MainForm());
        }
    }
}
