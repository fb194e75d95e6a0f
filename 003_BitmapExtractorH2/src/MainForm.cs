/*
 * Main window of the extractor, which works on one bitmap tag at a time. The constructor reads the
 * settings from BEH2.cfg into S and copies them into the controls. The handlers change S only in
 * memory, and FormClosing writes it back to the file. OpenTag loads a HaloBitmapInterface into
 * BitmapTag and fills ImagesList. Selecting an item draws the preview, and Extract saves the
 * selected image or all images using the overwrite setting. The batch dialog is given the same S,
 * so a change it makes to the chosen format is copied back into this form's combo box.
 */
using System;
using System.IO;
using System.Windows.Forms;
using DevILInterface;
using Bitmap_Extractor_H2.Properties;

namespace Bitmap_Extractor_H2
{
    /// <summary>
    /// Opens one bitmap tag, lists and previews its images, and extracts them. The settings file
    /// beside the program is loaded at start and saved when the window closes.
    /// </summary>
    public class MainForm : Form
    {
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox H1DirTxt;
        private System.Windows.Forms.TextBox H2DirTxt;
        private System.Windows.Forms.Button H1DirBtn;
        private System.Windows.Forms.Button H2DirBtn;
        private System.Windows.Forms.Button OpenBtn;
        private System.Windows.Forms.Label FileLbl;
        private System.Windows.Forms.ListBox ImagesList;
        private System.Windows.Forms.PictureBox PreviewBox;
        private System.Windows.Forms.PictureBox IconBox;
        private System.Windows.Forms.Button ViewBtn;
        private System.Windows.Forms.Label label3;
        /// <summary>
        /// The item order (TGA, DDS, TIF, JPG, BMP, PNG) is what S.BatchExtractExtension indexes,
        /// so 5 means PNG.
        /// </summary>
        private System.Windows.Forms.ComboBox ExtTagType;
        private System.Windows.Forms.Button ExtractBtn;
        private System.Windows.Forms.Button ExtractAllBtn;
        private System.Windows.Forms.CheckBox OverWriteChk;
        private System.Windows.Forms.Button ColorBtn;
        private System.Windows.Forms.Button BatchBtn;
        private System.Windows.Forms.Button ReadMeBtn;

        /// <summary>
        /// The settings file is built from the startup folder plus a backslash and the file name.
        /// </summary>
        public readonly string ConfigFile = Application.StartupPath + "\\BEH2.cfg";
        /// <summary>
        /// This object is shared with BatchExtractor through ShowDialog(S). Changes to it reach the
        /// file only when this form closes.
        /// </summary>
        public Settings S;
        /// <summary>
        /// The open tag (a HaloBitmapInterface); null until a tag has loaded without error. Held as
        /// object so that loading this form needs no HaloBitmapInterface.dll, which Program checks for.
        /// </summary>
        public object BitmapTag;

        public MainForm()
        {
            // The controls must exist before the settings are copied into them below.
            InitializeComponent();
            // S is assigned before OverWriteChk.Checked is set, because setting Checked raises
            // CheckedChanged, and that handler writes to S.
            S = new Settings(ConfigFile);
            Icon = System.Drawing.Icon.FromHandle(Resources.Icon_small.GetHicon());
            OverWriteChk.Checked = S.AlwaysOverwrite;
            // The saved index must lie within the six formats listed in the combo box.
            ExtTagType.SelectedIndex = S.BatchExtractExtension;
            PreviewBox.BackColor = S.BackgrndColor;
            ShowTagsFolders();
        }

        #region Form Designer

        private void InitializeComponent()
        {
            label1 = new System.Windows.Forms.Label();
            label2 = new System.Windows.Forms.Label();
            H1DirTxt = new System.Windows.Forms.TextBox();
            H2DirTxt = new System.Windows.Forms.TextBox();
            H1DirBtn = new System.Windows.Forms.Button();
            H2DirBtn = new System.Windows.Forms.Button();
            OpenBtn = new System.Windows.Forms.Button();
            FileLbl = new System.Windows.Forms.Label();
            ImagesList = new System.Windows.Forms.ListBox();
            PreviewBox = new System.Windows.Forms.PictureBox();
            IconBox = new System.Windows.Forms.PictureBox();
            ViewBtn = new System.Windows.Forms.Button();
            label3 = new System.Windows.Forms.Label();
            ExtTagType = new System.Windows.Forms.ComboBox();
            ExtractBtn = new System.Windows.Forms.Button();
            ExtractAllBtn = new System.Windows.Forms.Button();
            OverWriteChk = new System.Windows.Forms.CheckBox();
            ColorBtn = new System.Windows.Forms.Button();
            BatchBtn = new System.Windows.Forms.Button();
            ReadMeBtn = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)PreviewBox).BeginInit();
            ((System.ComponentModel.ISupportInitialize)IconBox).BeginInit();
            SuspendLayout();
            // 
            // IconBox
            // 
            IconBox.Image = Resources.Icon;
            IconBox.Location = new System.Drawing.Point(12, 12);
            IconBox.Name = "IconBox";
            IconBox.Size = new System.Drawing.Size(48, 48);
            IconBox.TabStop = false;
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Location = new System.Drawing.Point(70, 15);
            label1.Name = "label1";
            label1.Text = "Halo 1 Tags:";
            // 
            // H1DirTxt
            // 
            H1DirTxt.Location = new System.Drawing.Point(150, 12);
            H1DirTxt.Name = "H1DirTxt";
            H1DirTxt.ReadOnly = true;
            H1DirTxt.Size = new System.Drawing.Size(400, 20);
            H1DirTxt.TabIndex = 0;
            // 
            // H1DirBtn
            // 
            H1DirBtn.Location = new System.Drawing.Point(556, 10);
            H1DirBtn.Name = "H1DirBtn";
            H1DirBtn.Size = new System.Drawing.Size(24, 24);
            H1DirBtn.TabIndex = 1;
            H1DirBtn.Click += new System.EventHandler(H1DirBtn_Click);
            // 
            // label2
            // 
            label2.AutoSize = true;
            label2.Location = new System.Drawing.Point(70, 43);
            label2.Name = "label2";
            label2.Text = "Halo 2 Tags:";
            // 
            // H2DirTxt
            // 
            H2DirTxt.Location = new System.Drawing.Point(150, 40);
            H2DirTxt.Name = "H2DirTxt";
            H2DirTxt.ReadOnly = true;
            H2DirTxt.Size = new System.Drawing.Size(400, 20);
            H2DirTxt.TabIndex = 2;
            // 
            // H2DirBtn
            // 
            H2DirBtn.Location = new System.Drawing.Point(556, 38);
            H2DirBtn.Name = "H2DirBtn";
            H2DirBtn.Size = new System.Drawing.Size(24, 24);
            H2DirBtn.TabIndex = 3;
            H2DirBtn.Click += new System.EventHandler(H2DirBtn_Click);
            // 
            // OpenBtn
            // 
            OpenBtn.Location = new System.Drawing.Point(12, 72);
            OpenBtn.Name = "OpenBtn";
            OpenBtn.Size = new System.Drawing.Size(102, 23);
            OpenBtn.TabIndex = 4;
            OpenBtn.Text = "Open Bitmap...";
            OpenBtn.Click += new System.EventHandler(OpenBtn_Click);
            // 
            // FileLbl
            // 
            FileLbl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            FileLbl.Location = new System.Drawing.Point(120, 72);
            FileLbl.Name = "FileLbl";
            FileLbl.Size = new System.Drawing.Size(460, 23);
            FileLbl.Text = "No bitmap open.";
            FileLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // ImagesList
            // 
            ImagesList.FormattingEnabled = true;
            ImagesList.Location = new System.Drawing.Point(12, 104);
            ImagesList.Name = "ImagesList";
            ImagesList.Size = new System.Drawing.Size(300, 251);
            ImagesList.TabIndex = 5;
            ImagesList.SelectedIndexChanged += new System.EventHandler(ImagesList_SelectedIndexChanged);
            // 
            // PreviewBox
            // 
            PreviewBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            PreviewBox.Location = new System.Drawing.Point(324, 104);
            PreviewBox.Name = "PreviewBox";
            PreviewBox.Size = new System.Drawing.Size(256, 256);
            PreviewBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            PreviewBox.TabStop = false;
            // 
            // ViewBtn
            // 
            ViewBtn.Location = new System.Drawing.Point(478, 368);
            ViewBtn.Name = "ViewBtn";
            ViewBtn.Size = new System.Drawing.Size(102, 23);
            ViewBtn.TabIndex = 6;
            ViewBtn.Text = "View Full Size";
            ViewBtn.Click += new System.EventHandler(ViewBtn_Click);
            // 
            // ColorBtn
            // 
            ColorBtn.Location = new System.Drawing.Point(324, 368);
            ColorBtn.Name = "ColorBtn";
            ColorBtn.Size = new System.Drawing.Size(120, 23);
            ColorBtn.TabIndex = 7;
            ColorBtn.Text = "Background Colour...";
            ColorBtn.Click += new System.EventHandler(ColorBtn_Click);
            // 
            // label3
            // 
            label3.AutoSize = true;
            label3.Location = new System.Drawing.Point(12, 373);
            label3.Name = "label3";
            label3.Text = "Extract As:";
            // 
            // ExtTagType
            // 
            ExtTagType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            ExtTagType.Items.AddRange(new object[] { "TGA", "DDS", "TIF", "JPG", "BMP", "PNG" });
            ExtTagType.Location = new System.Drawing.Point(80, 369);
            ExtTagType.Name = "ExtTagType";
            ExtTagType.Size = new System.Drawing.Size(69, 21);
            ExtTagType.TabIndex = 8;
            // 
            // OverWriteChk
            // 
            OverWriteChk.AutoSize = true;
            OverWriteChk.Location = new System.Drawing.Point(160, 371);
            OverWriteChk.Name = "OverWriteChk";
            OverWriteChk.TabIndex = 9;
            OverWriteChk.Text = "Always Overwrite";
            OverWriteChk.CheckedChanged += new System.EventHandler(OverWriteChk_CheckedChanged);
            // 
            // ExtractBtn
            // 
            ExtractBtn.Location = new System.Drawing.Point(12, 402);
            ExtractBtn.Name = "ExtractBtn";
            ExtractBtn.Size = new System.Drawing.Size(102, 23);
            ExtractBtn.TabIndex = 10;
            ExtractBtn.Text = "Extract";
            ExtractBtn.Click += new System.EventHandler(ExtractBtn_Click);
            // 
            // ExtractAllBtn
            // 
            ExtractAllBtn.Location = new System.Drawing.Point(120, 402);
            ExtractAllBtn.Name = "ExtractAllBtn";
            ExtractAllBtn.Size = new System.Drawing.Size(102, 23);
            ExtractAllBtn.TabIndex = 11;
            ExtractAllBtn.Text = "Extract All";
            ExtractAllBtn.Click += new System.EventHandler(ExtractAllBtn_Click);
            // 
            // BatchBtn
            // 
            BatchBtn.Location = new System.Drawing.Point(370, 402);
            BatchBtn.Name = "BatchBtn";
            BatchBtn.Size = new System.Drawing.Size(102, 23);
            BatchBtn.TabIndex = 12;
            BatchBtn.Text = "Batch Extractor...";
            BatchBtn.Click += new System.EventHandler(BatchBtn_Click);
            // 
            // ReadMeBtn
            // 
            ReadMeBtn.Location = new System.Drawing.Point(478, 402);
            ReadMeBtn.Name = "ReadMeBtn";
            ReadMeBtn.Size = new System.Drawing.Size(102, 23);
            ReadMeBtn.TabIndex = 13;
            ReadMeBtn.Text = "Read Me";
            ReadMeBtn.Click += new System.EventHandler(ReadMeBtn_Click);
            // 
            // MainForm
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(592, 437);
            Controls.Add(IconBox);
            Controls.Add(label1);
            Controls.Add(H1DirTxt);
            Controls.Add(H1DirBtn);
            Controls.Add(label2);
            Controls.Add(H2DirTxt);
            Controls.Add(H2DirBtn);
            Controls.Add(OpenBtn);
            Controls.Add(FileLbl);
            Controls.Add(ImagesList);
            Controls.Add(PreviewBox);
            Controls.Add(ViewBtn);
            Controls.Add(ColorBtn);
            Controls.Add(label3);
            Controls.Add(ExtTagType);
            Controls.Add(OverWriteChk);
            Controls.Add(ExtractBtn);
            Controls.Add(ExtractAllBtn);
            Controls.Add(BatchBtn);
            Controls.Add(ReadMeBtn);
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            MaximizeBox = false;
            Name = "MainForm";
            Text = "Bitmap Extractor H2";
            FormClosing += new System.Windows.Forms.FormClosingEventHandler(MainForm_FormClosing);
            ((System.ComponentModel.ISupportInitialize)PreviewBox).EndInit();
            ((System.ComponentModel.ISupportInitialize)IconBox).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }
        #endregion

        /// <summary>
        /// Shows both tags folders; a folder button is in colour when its folder is set.
        /// </summary>
        private void ShowTagsFolders()
        {
            H1DirTxt.Text = S.Halo1TagsDir;
            H2DirTxt.Text = S.Halo2TagsDir;
            // A folder button shows the coloured folder image when that tags folder is marked as
            // installed, and the desaturated image otherwise.
            H1DirBtn.Image = S.Halo1Installed ? Resources.Folder : Resources.Folder_DeSat;
            H2DirBtn.Image = S.Halo2Installed ? Resources.Folder : Resources.Folder_DeSat;
        }

        /// <summary>
        /// Returns null when the dialog is cancelled, so the callers keep the current folder.
        /// </summary>
        private string BrowseFolder(string Start)
        {
            FolderBrowserDialog FBD = new FolderBrowserDialog();
            FBD.Description = "Select the tags folder";
            FBD.SelectedPath = Start;
            return FBD.ShowDialog() == DialogResult.OK ? FBD.SelectedPath : null;
        }

        void H1DirBtn_Click(object sender, EventArgs e)
        {
            string Folder = BrowseFolder(S.Halo1TagsDir);
            if (Folder == null) return;
            S.Halo1TagsDir = Folder;
            S.Halo1Installed = Directory.Exists(Folder);
            ShowTagsFolders();
        }

        void H2DirBtn_Click(object sender, EventArgs e)
        {
            string Folder = BrowseFolder(S.Halo2TagsDir);
            if (Folder == null) return;
            S.Halo2TagsDir = Folder;
            S.Halo2Installed = Directory.Exists(Folder);
            ShowTagsFolders();
        }

        void OpenBtn_Click(object sender, EventArgs e)
        {
            OpenFileDialog OFD = new OpenFileDialog();
            OFD.Title = "Select a Bitmap tag";
            OFD.Filter = "Bitmap Tag (*.bitmap)|*.bitmap";
            // The dialog starts in the last folder opened, if it still exists. Otherwise it starts
            // in the Halo 2 tags folder when that one is installed, and in the Halo 1 folder if
            // not.
            if (S.CurrentDIR != "" && Directory.Exists(S.CurrentDIR)) OFD.InitialDirectory = S.CurrentDIR;
            else OFD.InitialDirectory = S.Halo2Installed ? S.Halo2TagsDir : S.Halo1TagsDir;
            if (OFD.ShowDialog() == DialogResult.OK) OpenTag(OFD.FileName);
        }

        /// <summary>
        /// Loads a tag and lists its images as "n: width x height format"; a tag that fails
        /// shows the Error image and leaves nothing open.
        /// </summary>
        public void OpenTag(string FileName)
        {
            // The folder and file are saved even when loading fails, so the next browse and the
            // default save name start from there.
            S.CurrentDIR = Path.GetDirectoryName(FileName);
            S.CurrentFile = FileName;
            // The old list and preview are cleared first, so a failed load leaves nothing from the
            // previous tag behind.
            ImagesList.Items.Clear();
            PreviewBox.Image = null;

            var T = new HaloBitmapInterface.HaloBitmapInterface(FileName, 0);
            if (T.ErrorFlag)
            {
                BitmapTag = null;
                FileLbl.Image = Resources.Error_Small;
                // The leading spaces push the text past the error icon, which sits at the left of
                // the label.
                FileLbl.Text = "      " + Path.GetFileName(FileName) + " could not be read; see HBIDebug.txt.";
                PreviewBox.Image = Resources.Error;
                return;
            }
            BitmapTag = T;
            FileLbl.Image = null;
            FileLbl.Text = FileName;
            // HaloCE tags take their images from Halo1Bitmap and all other versions from
            // Halo2Bitmap. Each item's number is the list count before the item is added, so the
            // first item reads "0: 4 x 2 A8R8G8B8".
            if (T.Version == HaloBitmapInterface.HaloBitmapInterface.HaloVersion.HaloCE)
                foreach (var B in T.Halo1Bitmap.Bitmaps)
                    ImagesList.Items.Add(ImagesList.Items.Count + ": " + B.Width + " x " + B.Height + " " + B.Bitmap_Pixel_Format);
            else
                foreach (var B in T.Halo2Bitmap.Bitmaps)
                    ImagesList.Items.Add(ImagesList.Items.Count + ": " + B.Width + " x " + B.Height + " " + B.Bitmap_Pixel_Format);
            // Selecting the first item raises SelectedIndexChanged, which draws the preview.
            ImagesList.SelectedIndex = 0;
        }

        void ImagesList_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (BitmapTag == null || ImagesList.SelectedIndex < 0) return;
            // The image is scaled to fit 2 pixels inside each dimension of the box, leaving room
            // for its single border. A null image is shown as the Error image.
            PreviewBox.Image = ((HaloBitmapInterface.HaloBitmapInterface)BitmapTag).GetImage(ImagesList.SelectedIndex, DevILScaleType.Fit, PreviewBox.Width - 2, PreviewBox.Height - 2) ?? Resources.Error;
        }

        void ViewBtn_Click(object sender, EventArgs e)
        {
            if (BitmapTag == null || ImagesList.SelectedIndex < 0) return;
            // The full-size view asks for no scaling, then shows the image in a modal window on
            // the chosen background colour.
            System.Drawing.Bitmap Image = ((HaloBitmapInterface.HaloBitmapInterface)BitmapTag).GetImage(ImagesList.SelectedIndex, DevILScaleType.None, 0, 0);
            if (Image != null) new ViewForm(Image, S.BackgrndColor).ShowDialog();
        }

        void ColorBtn_Click(object sender, EventArgs e)
        {
            ColorDialog CD = new ColorDialog();
            CD.Color = S.BackgrndColor;
            // Cancelling the dialog keeps the previous colour.
            if (CD.ShowDialog() != DialogResult.OK) return;
            S.BackgrndColor = CD.Color;
            PreviewBox.BackColor = CD.Color;
        }

        void OverWriteChk_CheckedChanged(object sender, EventArgs e)
        {
            S.AlwaysOverwrite = OverWriteChk.Checked;
        }

        /// <summary>
        /// Extracts the selected image, or every image when All is set, to SaveName in the
        /// format of its extension. Returns false when nothing is open or the save failed.
        /// </summary>
        public bool Extract(string SaveName, bool All)
        {
            var T = (HaloBitmapInterface.HaloBitmapInterface)BitmapTag;
            // Casting a null object gives null, so this check covers the case where no tag is
            // open.
            if (T == null) return false;
            if (All) return T.SaveImageAll(SaveName, S.AlwaysOverwrite);
            // Without a selection, SelectedIndex is -1 and false is returned without trying to
            // save.
            return ImagesList.SelectedIndex >= 0 && T.SaveImageSingle(SaveName, S.AlwaysOverwrite, ImagesList.SelectedIndex);
        }

        private void ExtractWithDialog(bool All)
        {
            // The check comes before the dialog, so the user is never asked for a name when there
            // is nothing to extract.
            if (BitmapTag == null) { MessageBox.Show("No bitmap is open.", "Warning"); return; }
            string Ext = ExtTagType.Text.ToLower();
            SaveFileDialog SFD = new SaveFileDialog();
            SFD.Title = All ? "Extract all images as" : "Extract image as";
            // The filter is built from the combo box text, for example "PNG image (*.png)|*.png".
            SFD.Filter = ExtTagType.Text + " image (*." + Ext + ")|*." + Ext;
            SFD.DefaultExt = Ext;
            // The dialog does not ask about replacing files. Whether an existing file is
            // overwritten depends on S.AlwaysOverwrite, which Extract passes on.
            SFD.OverwritePrompt = false;
            // The suggested name is the tag's name without its extension, so rock.bitmap suggests
            // rock.
            SFD.FileName = Path.GetFileNameWithoutExtension(S.CurrentFile);
            SFD.InitialDirectory = S.CurrentDIR;
            if (SFD.ShowDialog() != DialogResult.OK) return;
            if (Extract(SFD.FileName, All)) MessageBox.Show("Extraction Complete.", "Complete!");
            else MessageBox.Show("The image could not be extracted; see HBIDebug.txt.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        void ExtractBtn_Click(object sender, EventArgs e)
        {
            ExtractWithDialog(false);
        }

        void ExtractAllBtn_Click(object sender, EventArgs e)
        {
            ExtractWithDialog(true);
        }

        void BatchBtn_Click(object sender, EventArgs e)
        {
            // The batch dialog can change the saved format in S, so the combo box is updated from
            // S after it closes.
            new BatchExtractor().ShowDialog(S);
            ExtTagType.SelectedIndex = S.BatchExtractExtension;
        }

        void ReadMeBtn_Click(object sender, EventArgs e)
        {
            MessageBox.Show(Resources.Bitmap_Extractor_H2_ReadMe, "Read Me");
        }

        void MainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // This is the only place the settings are written, so any change made while the window
            // was open is kept only if the form closes normally.
            S.Save(ConfigFile);
        }
    }
}
