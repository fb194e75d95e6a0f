/*
 * A fixed dialog with no control box, centred on screen and kept off the taskbar, whose public
 * progress bar and two stacked labels are created in InitializeComponent for other code to update.
 */
using System.Windows.Forms;

namespace Bitmap_Extractor_H2
{
    /// <summary>
    /// Shows the batch extractor's progress; BatchExtractor sets the bar and both labels.
    /// </summary>
    public class ProgressForm : Form
    {
        public System.Windows.Forms.ProgressBar TOProgBar;
        public System.Windows.Forms.Label FileCountLbl;
        public System.Windows.Forms.Label CurrentFileLbl;

        public ProgressForm()
        {
            InitializeComponent();
        }

        #region Form Designer

        private void InitializeComponent()
        {
            TOProgBar = new System.Windows.Forms.ProgressBar();
            FileCountLbl = new System.Windows.Forms.Label();
            CurrentFileLbl = new System.Windows.Forms.Label();
            SuspendLayout();
            // 
            // FileCountLbl
            // 
            FileCountLbl.AutoSize = true;
            FileCountLbl.Location = new System.Drawing.Point(12, 9);
            FileCountLbl.Name = "FileCountLbl";
            FileCountLbl.TabIndex = 0;
            // 
            // CurrentFileLbl
            // 
            CurrentFileLbl.AutoSize = true;
            CurrentFileLbl.Location = new System.Drawing.Point(12, 29);
            CurrentFileLbl.Name = "CurrentFileLbl";
            CurrentFileLbl.TabIndex = 1;
            // 
            // TOProgBar
            // 
            TOProgBar.Location = new System.Drawing.Point(12, 52);
            TOProgBar.Name = "TOProgBar";
            TOProgBar.Size = new System.Drawing.Size(360, 23);
            TOProgBar.TabIndex = 2;
            // 
            // ProgressForm
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(384, 87);
            ControlBox = false;
            Controls.Add(TOProgBar);
            Controls.Add(CurrentFileLbl);
            Controls.Add(FileCountLbl);
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            Name = "ProgressForm";
            ShowInTaskbar = false;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "Extracting...";
            ResumeLayout(false);
            PerformLayout();
        }
        #endregion
    }
}
