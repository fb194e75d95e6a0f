/*
 * Queues bitmap tag files and exports each one to an image file in a chosen format. Paths come
 * from two file dialogs or from files dragged onto the list, and duplicates are skipped. The
 * extract handler walks that list of path strings. Use ShowDialog(Settings) to open the form: it
 * loads the tag folders, the overwrite flag and the format index from Settings, shows the form
 * modally, and writes the flag and index back when it closes. Each file's path is moved from the
 * tags tree to a data tree and saved through HaloBitmapInterface, and any failures are listed in a
 * BadFilesDlg.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Bitmap_Extractor_H2
{
	public class BatchExtractor : System.Windows.Forms.Form
	{
		private System.Windows.Forms.CheckBox OverWriteChk;
		private System.Windows.Forms.Button DelAllBtn;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.ComboBox ExtTagType;
		private System.Windows.Forms.Button ExtTagsBtn;
		private System.Windows.Forms.Button DelTagsButton;
		private System.Windows.Forms.ListBox BitmapsList;
		private System.Windows.Forms.Button AddH1TagsBtn;
		private System.Windows.Forms.Button AddH2TagsBtn;
		private System.ComponentModel.IContainer components = null;
		
		/// <summary>
		/// Starting folder for the Halo 1 file dialog; it stays empty until ShowDialog copies it
		/// from Settings.
		/// </summary>
		public string Halo1DIR = "";
		
		public string Halo2DIR = "";

		public BatchExtractor()
		{
			InitializeComponent();
		}
		
		/// <summary>
		/// This overloads the base ShowDialog instead of overriding it, so calling the
		/// parameterless version skips loading and saving Settings. The add buttons stay disabled
		/// for any game the settings mark as not installed.
		/// </summary>
		public void ShowDialog( Settings S )
		{
			OverWriteChk.Checked = S.BatchOverwrite;
			ExtTagType.SelectedIndex = S.BatchExtractExtension;
			Halo1DIR = S.Halo1TagsDir;
			Halo2DIR = S.Halo2TagsDir;

			AddH1TagsBtn.Enabled = S.Halo1Installed;
			AddH2TagsBtn.Enabled = S.Halo2Installed;
			
			base.ShowDialog();
			
			S.BatchOverwrite = OverWriteChk.Checked;
			S.BatchExtractExtension = ExtTagType.SelectedIndex;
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BatchExtractor));
			OverWriteChk = new System.Windows.Forms.CheckBox();
			DelAllBtn = new System.Windows.Forms.Button();
			label1 = new System.Windows.Forms.Label();
			ExtTagType = new System.Windows.Forms.ComboBox();
			ExtTagsBtn = new System.Windows.Forms.Button();
			DelTagsButton = new System.Windows.Forms.Button();
			BitmapsList = new System.Windows.Forms.ListBox();
			AddH1TagsBtn = new System.Windows.Forms.Button();
			AddH2TagsBtn = new System.Windows.Forms.Button();
			SuspendLayout();
			// 
			// OverWriteChk
			// 
			OverWriteChk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			OverWriteChk.AutoSize = true;
			OverWriteChk.BackColor = System.Drawing.Color.Transparent;
			OverWriteChk.ForeColor = System.Drawing.SystemColors.ControlText;
			OverWriteChk.Location = new System.Drawing.Point(247, 237);
			OverWriteChk.Name = "OverWriteChk";
			OverWriteChk.Size = new System.Drawing.Size(71, 17);
			OverWriteChk.TabIndex = 13;
			OverWriteChk.Text = "Overwrite";
			OverWriteChk.UseVisualStyleBackColor = false;
			// 
			// DelAllBtn
			// 
			DelAllBtn.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			DelAllBtn.BackColor = System.Drawing.Color.Transparent;
			DelAllBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			DelAllBtn.ForeColor = System.Drawing.SystemColors.ControlText;
			DelAllBtn.Location = new System.Drawing.Point(324, 12);
			DelAllBtn.Name = "DelAllBtn";
			DelAllBtn.Size = new System.Drawing.Size(102, 23);
			DelAllBtn.TabIndex = 10;
			DelAllBtn.Text = "Remove All";
			DelAllBtn.UseVisualStyleBackColor = false;
			DelAllBtn.Click += new System.EventHandler(DelAllBtn_Click);
			// 
			// label1
			// 
			label1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			label1.AutoSize = true;
			label1.BackColor = System.Drawing.Color.Transparent;
			label1.ForeColor = System.Drawing.SystemColors.ControlText;
			label1.Location = new System.Drawing.Point(12, 236);
			label1.Name = "label1";
			label1.Size = new System.Drawing.Size(98, 13);
			label1.TabIndex = 15;
			label1.Text = "Extract Bitmaps As:";
			// 
			// ExtTagType
			// 
			ExtTagType.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			ExtTagType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			ExtTagType.IntegralHeight = false;
			ExtTagType.Items.AddRange(new object[] { "TGA", "DDS", "TIF", "JPG", "BMP", "PNG" });
			ExtTagType.Location = new System.Drawing.Point(116, 233);
			ExtTagType.Name = "ExtTagType";
			ExtTagType.Size = new System.Drawing.Size(69, 21);
			ExtTagType.TabIndex = 12;
			// 
			// ExtTagsBtn
			// 
			ExtTagsBtn.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			ExtTagsBtn.BackColor = System.Drawing.Color.Transparent;
			ExtTagsBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			ExtTagsBtn.ForeColor = System.Drawing.SystemColors.ControlText;
			ExtTagsBtn.Location = new System.Drawing.Point(324, 233);
			ExtTagsBtn.Name = "ExtTagsBtn";
			ExtTagsBtn.Size = new System.Drawing.Size(102, 23);
			ExtTagsBtn.TabIndex = 14;
			ExtTagsBtn.Text = "Extract Bitmaps";
			ExtTagsBtn.UseVisualStyleBackColor = false;
			ExtTagsBtn.Click += new System.EventHandler(ExtTagsBtn_Click);
			// 
			// DelTagsButton
			// 
			DelTagsButton.BackColor = System.Drawing.Color.Transparent;
			DelTagsButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			DelTagsButton.ForeColor = System.Drawing.SystemColors.ControlText;
			DelTagsButton.Location = new System.Drawing.Point(220, 12);
			DelTagsButton.Name = "DelTagsButton";
			DelTagsButton.Size = new System.Drawing.Size(102, 23);
			DelTagsButton.TabIndex = 9;
			DelTagsButton.Text = "Remove Bitmaps";
			DelTagsButton.UseVisualStyleBackColor = false;
			DelTagsButton.Click += new System.EventHandler(DelTagsButton_Click);
			// 
			// BitmapsList
			// 
			BitmapsList.AllowDrop = true;
			BitmapsList.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			BitmapsList.FormattingEnabled = true;
			BitmapsList.Location = new System.Drawing.Point(12, 41);
			BitmapsList.Name = "BitmapsList";
			BitmapsList.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			BitmapsList.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple;
			BitmapsList.Size = new System.Drawing.Size(414, 186);
			BitmapsList.TabIndex = 11;
			BitmapsList.DragEnter += new System.Windows.Forms.DragEventHandler(this.BitmapsList_DragEnter);
			BitmapsList.DragDrop += new System.Windows.Forms.DragEventHandler(this.BitmapsList_DragDrop);
			// 
			// AddH1TagsBtn
			// 
			AddH1TagsBtn.BackColor = System.Drawing.Color.Transparent;
			AddH1TagsBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			AddH1TagsBtn.ForeColor = System.Drawing.SystemColors.ControlText;
			AddH1TagsBtn.Location = new System.Drawing.Point(12, 12);
			AddH1TagsBtn.Name = "AddH1TagsBtn";
			AddH1TagsBtn.Size = new System.Drawing.Size(98, 23);
			AddH1TagsBtn.TabIndex = 8;
			AddH1TagsBtn.Text = "Add H1 Bitmaps";
			AddH1TagsBtn.UseVisualStyleBackColor = false;
			AddH1TagsBtn.Click += new System.EventHandler(AddH1TagsBtn_Click);
			// 
			// AddH2TagsBtn
			// 
			AddH2TagsBtn.BackColor = System.Drawing.Color.Transparent;
			AddH2TagsBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			AddH2TagsBtn.ForeColor = System.Drawing.SystemColors.ControlText;
			AddH2TagsBtn.Location = new System.Drawing.Point(116, 12);
			AddH2TagsBtn.Name = "AddH2TagsBtn";
			AddH2TagsBtn.Size = new System.Drawing.Size(98, 23);
			AddH2TagsBtn.TabIndex = 16;
			AddH2TagsBtn.Text = "Add H2 Bitmaps";
			AddH2TagsBtn.UseVisualStyleBackColor = false;
			AddH2TagsBtn.Click += new System.EventHandler(AddH2TagsBtn_Click);
			// 
			// BatchExtractor
			// 
			AllowDrop = true;
			AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			ClientSize = new System.Drawing.Size(440, 273);
			Controls.Add(AddH2TagsBtn);
			Controls.Add(OverWriteChk);
			Controls.Add(DelAllBtn);
			Controls.Add(label1);
			Controls.Add(ExtTagType);
			Controls.Add(ExtTagsBtn);
			Controls.Add(DelTagsButton);
			Controls.Add(BitmapsList);
			Controls.Add(AddH1TagsBtn);
			Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			MinimumSize = new System.Drawing.Size(448, 307);
			Name = "BatchExtractor";
			Text = "Batch Extractor";
			ResumeLayout(false);
			PerformLayout();
		}
		#endregion
		
		////////////////////////////////////////////////////
		//
		// Events
		//
		void AddH1TagsBtn_Click(object sender, EventArgs e)
		{
			OpenFileDialog OFD = new OpenFileDialog();

			OFD.Title = "Select the Bitmaps to extract";
			OFD.Filter = "Halo 1 Bitmap (*.bitmap)|*.bitmap";
			OFD.Multiselect = true;
			OFD.InitialDirectory = Halo1DIR;
			// The dialog reopens after each confirmed pick, so files from several folders can be
			// added in one session; only Cancel ends the loop. Paths already in the list are
			// skipped by exact string match.
			while(true)
			{	
				if (OFD.ShowDialog() == DialogResult.Cancel) break;
				
				foreach(string file in OFD.FileNames)
					if(!BitmapsList.Items.Contains(file))
						BitmapsList.Items.Add(file);
			}
		}

		void ExtTagsBtn_Click(object sender, EventArgs e)
		{
			List<string> BadFiles;
			ProgressForm PF;
			
			if (BitmapsList.Items.Count == 0){ MessageBox.Show(	"No bitmap tags have been added.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Error); return; }
			if (OverWriteChk.Checked == true){ if(MessageBox.Show( "Checking overwrite will replace duplicate files. Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No) return; }
			// Disabling the form blocks further clicks while the DoEvents call inside the loop
			// keeps messages flowing.
			Enabled = false;
			BadFiles = new List<string>();
			PF = new ProgressForm();
			
			PF.TOProgBar.Maximum = BitmapsList.Items.Count;
			PF.TOProgBar.Step = 1;
			PF.Show();
			
			for(int i = 0; i < BitmapsList.Items.Count; i++)
			{
				PF.FileCountLbl.Text = "File "+(i + 1).ToString()+" of "+BitmapsList.Items.Count.ToString();
				PF.CurrentFileLbl.Text = "Current File: "+Path.GetFileName(BitmapsList.Items[i].ToString());
				// The bar steps before each file is processed, so it reaches its maximum as the
				// last file starts.
				PF.TOProgBar.PerformStep();
				
				var InterfaceObj = new HaloBitmapInterface.HaloBitmapInterface(BitmapsList.Items[i].ToString(), 0);
				if (InterfaceObj.ErrorFlag == false)
				{
					//Replace the first Tags (the tags root) with Data
					string FileName = BitmapsList.Items[i].ToString();
					// Example with TGA chosen: C:\halo\tags\bitmaps\x.bitmap becomes
					// C:\halo\data\bitmaps\x.tga. Only the first "tags" anywhere in the string is
					// swapped, while every ".bitmap" is replaced.
					int TagsRoot = FileName.IndexOf("tags");
					if (TagsRoot >= 0) FileName = FileName.Remove(TagsRoot, 4).Insert(TagsRoot, "data");
					//Replace bitmap with the chosen extension
					FileName = FileName.Replace(".bitmap", ( "." + ExtTagType.Text.ToLower() ) );
					//Replace double slashses with a single slash, past a network path's leading pair
					FileName = FileName.Substring(0, 1) + FileName.Substring(1).Replace("\\\\", "\\");
					
					// If SaveImageAll returns false, or the load error flag was set, the source
					// path goes into the failure list shown after the loop.
					if (InterfaceObj.SaveImageAll(FileName, OverWriteChk.Checked) == false) BadFiles.Add(BitmapsList.Items[i].ToString());
				}
				else BadFiles.Add(BitmapsList.Items[i].ToString());
				
				System.Windows.Forms.Application.DoEvents();
			}
			PF.Dispose();
			
			if (BadFiles.Count > 0)
			{
				var F = new BadFilesDlg();
				F.DebugLocation = Application.StartupPath + @"\HBIDebug.txt";
				
				F.TagTypeTxt.Text = "There were problems processing the following bitmaps:";
				F.Text = "Erroneous Tags";
				F.LoadBadFiles(BadFiles);
				F.ShowDialog();
			}
			else MessageBox.Show("Extraction Complete.\nNo Errors.", "Complete!");
			Enabled = true;
			Focus();
		}

		void DelTagsButton_Click(object sender, EventArgs e)
		{
			// Each removal deselects that item, so the loop ends once nothing is selected.
			// Removing by value is unambiguous because the add paths never create duplicates.
			while(BitmapsList.SelectedItems.Count > 0)
				BitmapsList.Items.Remove(BitmapsList.SelectedItem);
		}

		void DelAllBtn_Click(object sender, EventArgs e)
		{ BitmapsList.Items.Clear(); }

		void AddH2TagsBtn_Click(object sender, EventArgs e)
		{
			OpenFileDialog OFD = new OpenFileDialog();

			OFD.Title = "Select the Bitmaps to extract";
			OFD.Filter = "Halo 2 Bitmap (*.bitmap)|*.bitmap";
			OFD.Multiselect = true;
			OFD.InitialDirectory = Halo2DIR;
			while(true)
			{	
				if (OFD.ShowDialog() == DialogResult.Cancel) break;
				
				foreach(string file in OFD.FileNames)
					if(!BitmapsList.Items.Contains(file))
						BitmapsList.Items.Add(file);
			}
		}
		
		void BitmapsList_DragDrop(object sender, DragEventArgs e)
		{
			
		}
		
		/// <summary>
		/// Files are added as soon as a drag enters the list, before any drop. The extension test
		/// is case-sensitive, so ".BITMAP" files are ignored.
		/// </summary>
		void BitmapsList_DragEnter(object sender, DragEventArgs e)
		{
			string[] Files;
		    
			
		    if(e.Data.GetDataPresent(DataFormats.FileDrop)) 
		    {
		    	e.Effect = DragDropEffects.All;
		    	Files = (string[])e.Data.GetData(DataFormats.FileDrop);
		    	
		    	foreach(string F in Files)
		    	{
		    		if (Path.GetExtension(F) == ".bitmap")
		    		{
		    			if(!BitmapsList.Items.Contains(F))
							BitmapsList.Items.Add(F);
		    		}
		    	}
		    }
		}
	}
}
