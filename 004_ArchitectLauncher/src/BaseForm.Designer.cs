namespace ArchitectLauncher
{
    partial class BaseForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BaseForm));
            this.SapienButton = new System.Windows.Forms.Button();
            this.GuerillaButton = new System.Windows.Forms.Button();
            this.SpecificTasksGroupBox = new System.Windows.Forms.GroupBox();
            this.TasksTabs = new System.Windows.Forms.TabControl();
            this.LevelTab = new System.Windows.Forms.TabPage();
            this.levelHelpLink = new System.Windows.Forms.LinkLabel();
            this.levelCompileButton = new System.Windows.Forms.Button();
            this.LevelCompileBrowseButton = new System.Windows.Forms.Button();
            this.radioCompileAndLight = new System.Windows.Forms.RadioButton();
            this.LevelFilenameText = new System.Windows.Forms.TextBox();
            this.radioLightOnly = new System.Windows.Forms.RadioButton();
            this.radioCompileOnly = new System.Windows.Forms.RadioButton();
            this.LightQualityBox = new System.Windows.Forms.GroupBox();
            this.LightQualityText = new System.Windows.Forms.Label();
            this.LightLabelWorse = new System.Windows.Forms.Label();
            this.LightLabelBetter = new System.Windows.Forms.Label();
            this.LightQualityBar = new System.Windows.Forms.TrackBar();
            this.TextTab = new System.Windows.Forms.TabPage();
            this.textCompileButton = new System.Windows.Forms.Button();
            this.TextCreateBrowse = new System.Windows.Forms.Button();
            this.TextFilenameText = new System.Windows.Forms.TextBox();
            this.textHelpLink = new System.Windows.Forms.LinkLabel();
            this.BitmapTab = new System.Windows.Forms.TabPage();
            this.bitmapCompileButton = new System.Windows.Forms.Button();
            this.bitmapBrowseButton = new System.Windows.Forms.Button();
            this.bitmapFilenameText = new System.Windows.Forms.TextBox();
            this.bitmapHelpLink = new System.Windows.Forms.LinkLabel();
            this.PackageTab = new System.Windows.Forms.TabPage();
            this.CopyPackageCheckbox = new System.Windows.Forms.CheckBox();
            this.packageCompileButton = new System.Windows.Forms.Button();
            this.packageBrowse = new System.Windows.Forms.Button();
            this.packageFilenameText = new System.Windows.Forms.TextBox();
            this.packageHelpLink = new System.Windows.Forms.LinkLabel();
            this.ArchitectUtilitiesGroupBox = new System.Windows.Forms.GroupBox();
            this.Halo2Button = new System.Windows.Forms.Button();
            this.H2ToolButton = new System.Windows.Forms.Button();
            this.SpecificTasksGroupBox.SuspendLayout();
            this.TasksTabs.SuspendLayout();
            this.LevelTab.SuspendLayout();
            this.LightQualityBox.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LightQualityBar)).BeginInit();
            this.TextTab.SuspendLayout();
            this.BitmapTab.SuspendLayout();
            this.PackageTab.SuspendLayout();
            this.ArchitectUtilitiesGroupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // SapienButton
            // 
            resources.ApplyResources(this.SapienButton, "SapienButton");
            this.SapienButton.Name = "SapienButton";
            this.SapienButton.UseVisualStyleBackColor = true;
            this.SapienButton.Click += new System.EventHandler(this.LaunchSapien);
            // 
            // GuerillaButton
            // 
            resources.ApplyResources(this.GuerillaButton, "GuerillaButton");
            this.GuerillaButton.Name = "GuerillaButton";
            this.GuerillaButton.UseVisualStyleBackColor = true;
            this.GuerillaButton.Click += new System.EventHandler(this.LaunchGuerilla);
            // 
            // SpecificTasksGroupBox
            // 
            this.SpecificTasksGroupBox.Controls.Add(this.TasksTabs);
            resources.ApplyResources(this.SpecificTasksGroupBox, "SpecificTasksGroupBox");
            this.SpecificTasksGroupBox.Name = "SpecificTasksGroupBox";
            this.SpecificTasksGroupBox.TabStop = false;
            this.SpecificTasksGroupBox.Enter += new System.EventHandler(this.SpecificTasksGroupBox_Enter);
            // 
            // TasksTabs
            // 
            this.TasksTabs.Controls.Add(this.LevelTab);
            this.TasksTabs.Controls.Add(this.TextTab);
            this.TasksTabs.Controls.Add(this.BitmapTab);
            this.TasksTabs.Controls.Add(this.PackageTab);
            resources.ApplyResources(this.TasksTabs, "TasksTabs");
            this.TasksTabs.Name = "TasksTabs";
            this.TasksTabs.SelectedIndex = 0;
            // 
            // LevelTab
            // 
            this.LevelTab.BackColor = System.Drawing.Color.White;
            this.LevelTab.Controls.Add(this.levelHelpLink);
            this.LevelTab.Controls.Add(this.levelCompileButton);
            this.LevelTab.Controls.Add(this.LevelCompileBrowseButton);
            this.LevelTab.Controls.Add(this.radioCompileAndLight);
            this.LevelTab.Controls.Add(this.LevelFilenameText);
            this.LevelTab.Controls.Add(this.radioLightOnly);
            this.LevelTab.Controls.Add(this.radioCompileOnly);
            this.LevelTab.Controls.Add(this.LightQualityBox);
            resources.ApplyResources(this.LevelTab, "LevelTab");
            this.LevelTab.Name = "LevelTab";
            // 
            // levelHelpLink
            // 
            resources.ApplyResources(this.levelHelpLink, "levelHelpLink");
            this.levelHelpLink.Name = "levelHelpLink";
            this.levelHelpLink.TabStop = true;
            this.levelHelpLink.Click += new System.EventHandler(this.level_Help);
            // 
            // levelCompileButton
            // 
            resources.ApplyResources(this.levelCompileButton, "levelCompileButton");
            this.levelCompileButton.Name = "levelCompileButton";
            this.levelCompileButton.UseVisualStyleBackColor = true;
            this.levelCompileButton.Click += new System.EventHandler(this.level_Compile);
            // 
            // LevelCompileBrowseButton
            // 
            resources.ApplyResources(this.LevelCompileBrowseButton, "LevelCompileBrowseButton");
            this.LevelCompileBrowseButton.Name = "LevelCompileBrowseButton";
            this.LevelCompileBrowseButton.UseVisualStyleBackColor = true;
            this.LevelCompileBrowseButton.Click += new System.EventHandler(this.level_Browse);
            // 
            // radioCompileAndLight
            // 
            resources.ApplyResources(this.radioCompileAndLight, "radioCompileAndLight");
            this.radioCompileAndLight.Name = "radioCompileAndLight";
            this.radioCompileAndLight.UseVisualStyleBackColor = true;
            this.radioCompileAndLight.Click += new System.EventHandler(this.level_radioToggleLightGroup);
            // 
            // LevelFilenameText
            // 
            resources.ApplyResources(this.LevelFilenameText, "LevelFilenameText");
            this.LevelFilenameText.Name = "LevelFilenameText";
            this.LevelFilenameText.ReadOnly = true;
            // 
            // radioLightOnly
            // 
            resources.ApplyResources(this.radioLightOnly, "radioLightOnly");
            this.radioLightOnly.Name = "radioLightOnly";
            this.radioLightOnly.UseVisualStyleBackColor = true;
            this.radioLightOnly.Click += new System.EventHandler(this.level_radioToggleLightGroup);
            // 
            // radioCompileOnly
            // 
            resources.ApplyResources(this.radioCompileOnly, "radioCompileOnly");
            this.radioCompileOnly.Checked = true;
            this.radioCompileOnly.Name = "radioCompileOnly";
            this.radioCompileOnly.TabStop = true;
            this.radioCompileOnly.UseVisualStyleBackColor = true;
            this.radioCompileOnly.Click += new System.EventHandler(this.level_radioToggleLightGroup);
            // 
            // LightQualityBox
            // 
            this.LightQualityBox.BackColor = System.Drawing.Color.Transparent;
            this.LightQualityBox.Controls.Add(this.LightQualityText);
            this.LightQualityBox.Controls.Add(this.LightLabelWorse);
            this.LightQualityBox.Controls.Add(this.LightLabelBetter);
            this.LightQualityBox.Controls.Add(this.LightQualityBar);
            resources.ApplyResources(this.LightQualityBox, "LightQualityBox");
            this.LightQualityBox.Name = "LightQualityBox";
            this.LightQualityBox.TabStop = false;
            // 
            // LightQualityText
            // 
            resources.ApplyResources(this.LightQualityText, "LightQualityText");
            this.LightQualityText.Name = "LightQualityText";
            // 
            // LightLabelWorse
            // 
            resources.ApplyResources(this.LightLabelWorse, "LightLabelWorse");
            this.LightLabelWorse.Name = "LightLabelWorse";
            // 
            // LightLabelBetter
            // 
            resources.ApplyResources(this.LightLabelBetter, "LightLabelBetter");
            this.LightLabelBetter.Name = "LightLabelBetter";
            // 
            // LightQualityBar
            // 
            this.LightQualityBar.BackColor = System.Drawing.Color.White;
            this.LightQualityBar.LargeChange = 3;
            resources.ApplyResources(this.LightQualityBar, "LightQualityBar");
            this.LightQualityBar.Maximum = 8;
            this.LightQualityBar.Name = "LightQualityBar";
            this.LightQualityBar.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.LightQualityBar.Value = 5;
            this.LightQualityBar.Scroll += new System.EventHandler(this.LightQualityBar_Scroll);
            // 
            // TextTab
            // 
            this.TextTab.BackColor = System.Drawing.Color.White;
            this.TextTab.Controls.Add(this.textCompileButton);
            this.TextTab.Controls.Add(this.TextCreateBrowse);
            this.TextTab.Controls.Add(this.TextFilenameText);
            this.TextTab.Controls.Add(this.textHelpLink);
            resources.ApplyResources(this.TextTab, "TextTab");
            this.TextTab.Name = "TextTab";
            // 
            // textCompileButton
            // 
            resources.ApplyResources(this.textCompileButton, "textCompileButton");
            this.textCompileButton.Name = "textCompileButton";
            this.textCompileButton.UseVisualStyleBackColor = true;
            this.textCompileButton.Click += new System.EventHandler(this.text_Compile);
            // 
            // TextCreateBrowse
            // 
            resources.ApplyResources(this.TextCreateBrowse, "TextCreateBrowse");
            this.TextCreateBrowse.Name = "TextCreateBrowse";
            this.TextCreateBrowse.UseVisualStyleBackColor = true;
            this.TextCreateBrowse.Click += new System.EventHandler(this.text_Browse);
            // 
            // TextFilenameText
            // 
            resources.ApplyResources(this.TextFilenameText, "TextFilenameText");
            this.TextFilenameText.Name = "TextFilenameText";
            this.TextFilenameText.ReadOnly = true;
            // 
            // textHelpLink
            // 
            resources.ApplyResources(this.textHelpLink, "textHelpLink");
            this.textHelpLink.Name = "textHelpLink";
            this.textHelpLink.TabStop = true;
            this.textHelpLink.Click += new System.EventHandler(this.text_Help);
            // 
            // BitmapTab
            // 
            this.BitmapTab.BackColor = System.Drawing.Color.White;
            this.BitmapTab.Controls.Add(this.bitmapCompileButton);
            this.BitmapTab.Controls.Add(this.bitmapBrowseButton);
            this.BitmapTab.Controls.Add(this.bitmapFilenameText);
            this.BitmapTab.Controls.Add(this.bitmapHelpLink);
            resources.ApplyResources(this.BitmapTab, "BitmapTab");
            this.BitmapTab.Name = "BitmapTab";
            // 
            // bitmapCompileButton
            // 
            resources.ApplyResources(this.bitmapCompileButton, "bitmapCompileButton");
            this.bitmapCompileButton.Name = "bitmapCompileButton";
            this.bitmapCompileButton.UseVisualStyleBackColor = true;
            this.bitmapCompileButton.Click += new System.EventHandler(this.bitmap_Compile);
            // 
            // bitmapBrowseButton
            // 
            resources.ApplyResources(this.bitmapBrowseButton, "bitmapBrowseButton");
            this.bitmapBrowseButton.Name = "bitmapBrowseButton";
            this.bitmapBrowseButton.UseVisualStyleBackColor = true;
            this.bitmapBrowseButton.Click += new System.EventHandler(this.bitmap_Browse);
            // 
            // bitmapFilenameText
            // 
            resources.ApplyResources(this.bitmapFilenameText, "bitmapFilenameText");
            this.bitmapFilenameText.Name = "bitmapFilenameText";
            this.bitmapFilenameText.ReadOnly = true;
            // 
            // bitmapHelpLink
            // 
            resources.ApplyResources(this.bitmapHelpLink, "bitmapHelpLink");
            this.bitmapHelpLink.Name = "bitmapHelpLink";
            this.bitmapHelpLink.TabStop = true;
            this.bitmapHelpLink.Click += new System.EventHandler(this.bitmap_Help);
            // 
            // PackageTab
            // 
            this.PackageTab.BackColor = System.Drawing.Color.White;
            this.PackageTab.Controls.Add(this.CopyPackageCheckbox);
            this.PackageTab.Controls.Add(this.packageCompileButton);
            this.PackageTab.Controls.Add(this.packageBrowse);
            this.PackageTab.Controls.Add(this.packageFilenameText);
            this.PackageTab.Controls.Add(this.packageHelpLink);
            resources.ApplyResources(this.PackageTab, "PackageTab");
            this.PackageTab.Name = "PackageTab";
            // 
            // CopyPackageCheckbox
            // 
            resources.ApplyResources(this.CopyPackageCheckbox, "CopyPackageCheckbox");
            this.CopyPackageCheckbox.Checked = true;
            this.CopyPackageCheckbox.CheckState = System.Windows.Forms.CheckState.Checked;
            this.CopyPackageCheckbox.Name = "CopyPackageCheckbox";
            this.CopyPackageCheckbox.UseVisualStyleBackColor = true;
            // 
            // packageCompileButton
            // 
            resources.ApplyResources(this.packageCompileButton, "packageCompileButton");
            this.packageCompileButton.Name = "packageCompileButton";
            this.packageCompileButton.UseVisualStyleBackColor = true;
            this.packageCompileButton.Click += new System.EventHandler(this.package_Compile);
            // 
            // packageBrowse
            // 
            resources.ApplyResources(this.packageBrowse, "packageBrowse");
            this.packageBrowse.Name = "packageBrowse";
            this.packageBrowse.UseVisualStyleBackColor = true;
            this.packageBrowse.Click += new System.EventHandler(this.package_Browse);
            // 
            // packageFilenameText
            // 
            resources.ApplyResources(this.packageFilenameText, "packageFilenameText");
            this.packageFilenameText.Name = "packageFilenameText";
            this.packageFilenameText.ReadOnly = true;
            // 
            // packageHelpLink
            // 
            resources.ApplyResources(this.packageHelpLink, "packageHelpLink");
            this.packageHelpLink.Name = "packageHelpLink";
            this.packageHelpLink.TabStop = true;
            this.packageHelpLink.Click += new System.EventHandler(this.package_Help);
            // 
            // ArchitectUtilitiesGroupBox
            // 
            this.ArchitectUtilitiesGroupBox.Controls.Add(this.H2ToolButton);
            this.ArchitectUtilitiesGroupBox.Controls.Add(this.Halo2Button);
            this.ArchitectUtilitiesGroupBox.Controls.Add(this.GuerillaButton);
            this.ArchitectUtilitiesGroupBox.Controls.Add(this.SapienButton);
            resources.ApplyResources(this.ArchitectUtilitiesGroupBox, "ArchitectUtilitiesGroupBox");
            this.ArchitectUtilitiesGroupBox.Name = "ArchitectUtilitiesGroupBox";
            this.ArchitectUtilitiesGroupBox.TabStop = false;
            // 
            // Halo2Button
            // 
            resources.ApplyResources(this.Halo2Button, "Halo2Button");
            this.Halo2Button.Name = "Halo2Button";
            this.Halo2Button.UseVisualStyleBackColor = true;
            this.Halo2Button.Click += new System.EventHandler(this.LaunchHalo2);
            // 
            // H2ToolButton
            // 
            resources.ApplyResources(this.H2ToolButton, "H2ToolButton");
            this.H2ToolButton.Name = "H2ToolButton";
            this.H2ToolButton.UseVisualStyleBackColor = true;
            this.H2ToolButton.Click += new System.EventHandler(this.LaunchH2ToolWindow);
            // 
            // BaseForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.ArchitectUtilitiesGroupBox);
            this.Controls.Add(this.SpecificTasksGroupBox);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.Name = "BaseForm";
            this.SpecificTasksGroupBox.ResumeLayout(false);
            this.TasksTabs.ResumeLayout(false);
            this.LevelTab.ResumeLayout(false);
            this.LevelTab.PerformLayout();
            this.LightQualityBox.ResumeLayout(false);
            this.LightQualityBox.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LightQualityBar)).EndInit();
            this.TextTab.ResumeLayout(false);
            this.TextTab.PerformLayout();
            this.BitmapTab.ResumeLayout(false);
            this.BitmapTab.PerformLayout();
            this.PackageTab.ResumeLayout(false);
            this.PackageTab.PerformLayout();
            this.ArchitectUtilitiesGroupBox.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Button SapienButton;
        private System.Windows.Forms.Button GuerillaButton;
        private System.Windows.Forms.GroupBox SpecificTasksGroupBox;
        private System.Windows.Forms.GroupBox ArchitectUtilitiesGroupBox;
        private System.Windows.Forms.TabControl TasksTabs;
        private System.Windows.Forms.TabPage TextTab;
        private System.Windows.Forms.TabPage BitmapTab;
        private System.Windows.Forms.TabPage PackageTab;
        private System.Windows.Forms.TabPage LevelTab;
        private System.Windows.Forms.Button LevelCompileBrowseButton;
        private System.Windows.Forms.TextBox LevelFilenameText;
        private System.Windows.Forms.RadioButton radioCompileAndLight;
        private System.Windows.Forms.RadioButton radioLightOnly;
        private System.Windows.Forms.RadioButton radioCompileOnly;
        private System.Windows.Forms.GroupBox LightQualityBox;
        private System.Windows.Forms.Button levelCompileButton;
        private System.Windows.Forms.LinkLabel levelHelpLink;
        private System.Windows.Forms.LinkLabel textHelpLink;
        private System.Windows.Forms.LinkLabel bitmapHelpLink;
        private System.Windows.Forms.LinkLabel packageHelpLink;
        private System.Windows.Forms.Button TextCreateBrowse;
        private System.Windows.Forms.TextBox TextFilenameText;
        private System.Windows.Forms.Button textCompileButton;
        private System.Windows.Forms.Button bitmapCompileButton;
        private System.Windows.Forms.Button bitmapBrowseButton;
        private System.Windows.Forms.TextBox bitmapFilenameText;
        private System.Windows.Forms.Button packageCompileButton;
        private System.Windows.Forms.Button packageBrowse;
        private System.Windows.Forms.TextBox packageFilenameText;
        private System.Windows.Forms.Button Halo2Button;
        private System.Windows.Forms.Button H2ToolButton;
        private System.Windows.Forms.TrackBar LightQualityBar;
        private System.Windows.Forms.Label LightLabelBetter;
        private System.Windows.Forms.Label LightLabelWorse;
        private System.Windows.Forms.Label LightQualityText;
        private System.Windows.Forms.CheckBox CopyPackageCheckbox;

}

}
