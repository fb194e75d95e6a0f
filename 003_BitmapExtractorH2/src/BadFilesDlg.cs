/*
 * Shows the names of items that failed extraction and chimes when it opens. The user can close it,
 * or open the debug log at DebugLocation; the caller sets that path and calls LoadBadFiles
 * beforehand.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace Bitmap_Extractor_H2
{
    public partial class BadFilesDlg : Form
    {
        public BadFilesDlg()
        {
            InitializeComponent();
        }
        public string DebugLocation = "";

        /// <summary>
        /// Appends each string in order; existing entries are kept, so repeated calls accumulate.
        /// </summary>
        public void LoadBadFiles(List<string> BStrings)
        {
            foreach (string bs in BStrings)
            {
                listBox1.Items.Add(bs);
            }
        }

        private void OKBtn_Click(object sender, EventArgs e)
        {
            this.Dispose();
        }

        private void button1_Click(object sender, EventArgs e)
        {
            if (!File.Exists(DebugLocation))
            {
                MessageBox.Show("No errors have been recorded.");
            }
            else
            {
                System.Diagnostics.Process.Start(DebugLocation);
            }
            this.Dispose();
        }

        private void BadFilesDlg_Load(object sender, EventArgs e)
        {
            System.Media.SystemSounds.Asterisk.Play();
        }
    }
}
