/*
 * Displays one bitmap in a fixed-border window over a chosen background colour.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Bitmap_Extractor_H2
{
    ///Simple dialog to show the selected image
    public class ViewForm : Form
    {
        private System.Windows.Forms.PictureBox ViewerBox;
        private System.ComponentModel.IContainer components = null;

        public ViewForm(Bitmap _Image, Color BackgrndClr)
        {
            InitializeComponent();
            // The window is sized to the image plus 24 pixels each way, matching the box's
            // 12-pixel offset. MinimumSize and MaximumSize clamp that size, and AutoScroll lets
            // larger images be scrolled.
            Size = new Size(_Image.Size.Width + 24, _Image.Size.Height + 24);
            ViewerBox.Size = _Image.Size;
            ViewerBox.Image = _Image;
            ViewerBox.BackColor = BackgrndClr;
        }

        #region Form Designer

        protected override void Dispose(bool disposing)
        {
            if (disposing == true)
                if (components != null)
                    components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(ViewForm));
            ViewerBox = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)ViewerBox).BeginInit();
            SuspendLayout();
            // 
            // ViewerBox
            // 
            ViewerBox.BackgroundImageLayout = ImageLayout.Center;
            ViewerBox.BorderStyle = BorderStyle.FixedSingle;
            ViewerBox.Location = new System.Drawing.Point(12, 12);
            ViewerBox.Name = "ViewerBox";
            ViewerBox.Size = new System.Drawing.Size(260, 240);
            ViewerBox.TabIndex = 0;
            ViewerBox.TabStop = false;
            // 
            // ViewForm
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            AutoScroll = true;
            AutoScrollMargin = new System.Drawing.Size(24, 24);
            ClientSize = new System.Drawing.Size(284, 264);
            Controls.Add(ViewerBox);
            FormBorderStyle = FormBorderStyle.FixedSingle;
            Icon = (global::System.Drawing.Icon)(resources.GetObject("$this.Icon"));
            MaximumSize = new System.Drawing.Size(620, 480);
            MinimumSize = new System.Drawing.Size(256, 256);
            Name = "ViewForm";
            Text = "Viewer";
            ((System.ComponentModel.ISupportInitialize)ViewerBox).EndInit();
            ResumeLayout(false);

        }
        #endregion
    }
}
