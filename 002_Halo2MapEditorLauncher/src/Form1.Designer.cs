namespace Halo_2_Map_Editor_Launcher
{
    partial class Form1
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.tabControl3 = new System.Windows.Forms.TabControl();
            this.tabPage8 = new System.Windows.Forms.TabPage();
            this.sapien = new System.Windows.Forms.Button();
            this.guerilla = new System.Windows.Forms.Button();
            this.halo = new System.Windows.Forms.Button();
            this.tabPage9 = new System.Windows.Forms.TabPage();
            this.gravemind = new System.Windows.Forms.Button();
            this.guerillaunlocked = new System.Windows.Forms.Button();
            this.tabPage10 = new System.Windows.Forms.TabPage();
            this.entity = new System.Windows.Forms.Button();
            this.tabPage11 = new System.Windows.Forms.TabPage();
            this.tabPage12 = new System.Windows.Forms.TabPage();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tabPage1 = new System.Windows.Forms.TabPage();
            this.panel20 = new System.Windows.Forms.Panel();
            this.linkLabel1 = new System.Windows.Forms.LinkLabel();
            this.panel12 = new System.Windows.Forms.Panel();
            this.levelcompile = new System.Windows.Forms.Button();
            this.panel13 = new System.Windows.Forms.Panel();
            this.panel11 = new System.Windows.Forms.Panel();
            this.LightQualityBox = new System.Windows.Forms.GroupBox();
            this.panel18 = new System.Windows.Forms.Panel();
            this.lightquality = new System.Windows.Forms.TrackBar();
            this.panel19 = new System.Windows.Forms.Panel();
            this.quality = new System.Windows.Forms.Label();
            this.panel17 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.panel16 = new System.Windows.Forms.Panel();
            this.label1 = new System.Windows.Forms.Label();
            this.panel15 = new System.Windows.Forms.Panel();
            this.panel14 = new System.Windows.Forms.Panel();
            this.panel10 = new System.Windows.Forms.Panel();
            this.compile = new System.Windows.Forms.RadioButton();
            this.light = new System.Windows.Forms.RadioButton();
            this.compilelight = new System.Windows.Forms.RadioButton();
            this.compilelightcompile = new System.Windows.Forms.RadioButton();
            this.panel7 = new System.Windows.Forms.Panel();
            this.panel9 = new System.Windows.Forms.Panel();
            this.asstxt = new System.Windows.Forms.TextBox();
            this.panel8 = new System.Windows.Forms.Panel();
            this.levelbrowse = new System.Windows.Forms.Button();
            this.tabPage2 = new System.Windows.Forms.TabPage();
            this.panel27 = new System.Windows.Forms.Panel();
            this.tabControl2 = new System.Windows.Forms.TabControl();
            this.tabPage5 = new System.Windows.Forms.TabPage();
            this.panel24 = new System.Windows.Forms.Panel();
            this.textfilecompile = new System.Windows.Forms.Button();
            this.panel21 = new System.Windows.Forms.Panel();
            this.panel22 = new System.Windows.Forms.Panel();
            this.textdoctxt = new System.Windows.Forms.TextBox();
            this.panel23 = new System.Windows.Forms.Panel();
            this.textbrowse = new System.Windows.Forms.Button();
            this.tabPage6 = new System.Windows.Forms.TabPage();
            this.panel25 = new System.Windows.Forms.Panel();
            this.texttxt = new System.Windows.Forms.TextBox();
            this.panel28 = new System.Windows.Forms.Panel();
            this.txtboxcompile = new System.Windows.Forms.Button();
            this.panel26 = new System.Windows.Forms.Panel();
            this.linkLabel2 = new System.Windows.Forms.LinkLabel();
            this.tabPage3 = new System.Windows.Forms.TabPage();
            this.panel33 = new System.Windows.Forms.Panel();
            this.bitmapcompile = new System.Windows.Forms.Button();
            this.panel32 = new System.Windows.Forms.Panel();
            this.linkLabel3 = new System.Windows.Forms.LinkLabel();
            this.panel29 = new System.Windows.Forms.Panel();
            this.panel30 = new System.Windows.Forms.Panel();
            this.bitmaptxt = new System.Windows.Forms.TextBox();
            this.panel31 = new System.Windows.Forms.Panel();
            this.bitmapbrowse = new System.Windows.Forms.Button();
            this.tabPage4 = new System.Windows.Forms.TabPage();
            this.panel37 = new System.Windows.Forms.Panel();
            this.scenariocompile = new System.Windows.Forms.Button();
            this.panel40 = new System.Windows.Forms.Panel();
            this.panel42 = new System.Windows.Forms.Panel();
            this.renamemaptxt = new System.Windows.Forms.TextBox();
            this.panel41 = new System.Windows.Forms.Panel();
            this.renamemap = new System.Windows.Forms.CheckBox();
            this.panel39 = new System.Windows.Forms.Panel();
            this.scenariotodefault = new System.Windows.Forms.CheckBox();
            this.scenariotocustom = new System.Windows.Forms.CheckBox();
            this.panel38 = new System.Windows.Forms.Panel();
            this.linkLabel4 = new System.Windows.Forms.LinkLabel();
            this.panel34 = new System.Windows.Forms.Panel();
            this.panel35 = new System.Windows.Forms.Panel();
            this.scenariotxt = new System.Windows.Forms.TextBox();
            this.panel36 = new System.Windows.Forms.Panel();
            this.scenariobrowse = new System.Windows.Forms.Button();
            this.tabPage7 = new System.Windows.Forms.TabPage();
            this.mm = new System.Windows.Forms.LinkLabel();
            this.obrotia = new System.Windows.Forms.LinkLabel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.panel2 = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.panel5 = new System.Windows.Forms.Panel();
            this.panel6 = new System.Windows.Forms.Panel();
            this.alteration = new System.Windows.Forms.Button();
            this.tabPage13 = new System.Windows.Forms.TabPage();
            this.max = new System.Windows.Forms.Button();
            this.groupBox1.SuspendLayout();
            this.tabControl3.SuspendLayout();
            this.tabPage8.SuspendLayout();
            this.tabPage9.SuspendLayout();
            this.tabPage10.SuspendLayout();
            this.tabPage11.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tabPage1.SuspendLayout();
            this.panel20.SuspendLayout();
            this.panel12.SuspendLayout();
            this.panel11.SuspendLayout();
            this.LightQualityBox.SuspendLayout();
            this.panel18.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lightquality)).BeginInit();
            this.panel19.SuspendLayout();
            this.panel17.SuspendLayout();
            this.panel16.SuspendLayout();
            this.panel10.SuspendLayout();
            this.panel7.SuspendLayout();
            this.panel9.SuspendLayout();
            this.panel8.SuspendLayout();
            this.tabPage2.SuspendLayout();
            this.panel27.SuspendLayout();
            this.tabControl2.SuspendLayout();
            this.tabPage5.SuspendLayout();
            this.panel24.SuspendLayout();
            this.panel21.SuspendLayout();
            this.panel22.SuspendLayout();
            this.panel23.SuspendLayout();
            this.tabPage6.SuspendLayout();
            this.panel25.SuspendLayout();
            this.panel28.SuspendLayout();
            this.panel26.SuspendLayout();
            this.tabPage3.SuspendLayout();
            this.panel33.SuspendLayout();
            this.panel32.SuspendLayout();
            this.panel29.SuspendLayout();
            this.panel30.SuspendLayout();
            this.panel31.SuspendLayout();
            this.tabPage4.SuspendLayout();
            this.panel37.SuspendLayout();
            this.panel40.SuspendLayout();
            this.panel42.SuspendLayout();
            this.panel41.SuspendLayout();
            this.panel39.SuspendLayout();
            this.panel38.SuspendLayout();
            this.panel34.SuspendLayout();
            this.panel35.SuspendLayout();
            this.panel36.SuspendLayout();
            this.tabPage7.SuspendLayout();
            this.panel5.SuspendLayout();
            this.panel6.SuspendLayout();
            this.tabPage13.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.tabControl3);
            this.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupBox1.Location = new System.Drawing.Point(0, 0);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(481, 82);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Halo 2 Editing Utilities";
            // 
            // tabControl3
            // 
            this.tabControl3.Controls.Add(this.tabPage8);
            this.tabControl3.Controls.Add(this.tabPage9);
            this.tabControl3.Controls.Add(this.tabPage10);
            this.tabControl3.Controls.Add(this.tabPage11);
            this.tabControl3.Controls.Add(this.tabPage12);
            this.tabControl3.Controls.Add(this.tabPage13);
            this.tabControl3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl3.Location = new System.Drawing.Point(3, 16);
            this.tabControl3.Name = "tabControl3";
            this.tabControl3.SelectedIndex = 0;
            this.tabControl3.Size = new System.Drawing.Size(475, 63);
            this.tabControl3.TabIndex = 6;
            // 
            // tabPage8
            // 
            this.tabPage8.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage8.Controls.Add(this.sapien);
            this.tabPage8.Controls.Add(this.guerilla);
            this.tabPage8.Controls.Add(this.halo);
            this.tabPage8.Location = new System.Drawing.Point(4, 22);
            this.tabPage8.Name = "tabPage8";
            this.tabPage8.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage8.Size = new System.Drawing.Size(467, 37);
            this.tabPage8.TabIndex = 0;
            this.tabPage8.Text = "Default";
            // 
            // sapien
            // 
            this.sapien.Location = new System.Drawing.Point(3, 6);
            this.sapien.Name = "sapien";
            this.sapien.Size = new System.Drawing.Size(150, 25);
            this.sapien.TabIndex = 0;
            this.sapien.Text = "Run H2Sapien";
            this.sapien.UseVisualStyleBackColor = true;
            this.sapien.Click += new System.EventHandler(this.sapien_Click);
            // 
            // guerilla
            // 
            this.guerilla.Location = new System.Drawing.Point(159, 6);
            this.guerilla.Name = "guerilla";
            this.guerilla.Size = new System.Drawing.Size(150, 25);
            this.guerilla.TabIndex = 1;
            this.guerilla.Text = "Run H2Guerilla";
            this.guerilla.UseVisualStyleBackColor = true;
            this.guerilla.Click += new System.EventHandler(this.guerilla_Click);
            // 
            // halo
            // 
            this.halo.Location = new System.Drawing.Point(315, 6);
            this.halo.Name = "halo";
            this.halo.Size = new System.Drawing.Size(150, 25);
            this.halo.TabIndex = 2;
            this.halo.Text = "Run Halo 2";
            this.halo.UseVisualStyleBackColor = true;
            this.halo.Click += new System.EventHandler(this.halo_Click);
            // 
            // tabPage9
            // 
            this.tabPage9.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage9.Controls.Add(this.gravemind);
            this.tabPage9.Controls.Add(this.guerillaunlocked);
            this.tabPage9.Location = new System.Drawing.Point(4, 22);
            this.tabPage9.Name = "tabPage9";
            this.tabPage9.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage9.Size = new System.Drawing.Size(467, 37);
            this.tabPage9.TabIndex = 1;
            this.tabPage9.Text = "H2V";
            // 
            // gravemind
            // 
            this.gravemind.Location = new System.Drawing.Point(3, 6);
            this.gravemind.Name = "gravemind";
            this.gravemind.Size = new System.Drawing.Size(150, 25);
            this.gravemind.TabIndex = 4;
            this.gravemind.Text = "Run Gravemind";
            this.gravemind.UseVisualStyleBackColor = true;
            this.gravemind.Click += new System.EventHandler(this.gravemind_Click);
            // 
            // guerillaunlocked
            // 
            this.guerillaunlocked.Location = new System.Drawing.Point(159, 6);
            this.guerillaunlocked.Name = "guerillaunlocked";
            this.guerillaunlocked.Size = new System.Drawing.Size(150, 25);
            this.guerillaunlocked.TabIndex = 3;
            this.guerillaunlocked.Text = "Run H2Guerilla Unlocked";
            this.guerillaunlocked.UseVisualStyleBackColor = true;
            this.guerillaunlocked.Click += new System.EventHandler(this.guerillaunlocked_Click);
            // 
            // tabPage10
            // 
            this.tabPage10.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage10.Controls.Add(this.entity);
            this.tabPage10.Location = new System.Drawing.Point(4, 22);
            this.tabPage10.Name = "tabPage10";
            this.tabPage10.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage10.Size = new System.Drawing.Size(467, 37);
            this.tabPage10.TabIndex = 2;
            this.tabPage10.Text = "H2X";
            // 
            // entity
            // 
            this.entity.Location = new System.Drawing.Point(3, 6);
            this.entity.Name = "entity";
            this.entity.Size = new System.Drawing.Size(150, 25);
            this.entity.TabIndex = 6;
            this.entity.Text = "Run Entity";
            this.entity.UseVisualStyleBackColor = true;
            this.entity.Click += new System.EventHandler(this.entity_Click);
            // 
            // tabPage11
            // 
            this.tabPage11.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage11.Controls.Add(this.alteration);
            this.tabPage11.Location = new System.Drawing.Point(4, 22);
            this.tabPage11.Name = "tabPage11";
            this.tabPage11.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage11.Size = new System.Drawing.Size(467, 37);
            this.tabPage11.TabIndex = 3;
            this.tabPage11.Text = "H3X";
            // 
            // tabPage12
            // 
            this.tabPage12.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage12.Location = new System.Drawing.Point(4, 22);
            this.tabPage12.Name = "tabPage12";
            this.tabPage12.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage12.Size = new System.Drawing.Size(467, 37);
            this.tabPage12.TabIndex = 4;
            this.tabPage12.Text = "Halo Reach";
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.tabControl1);
            this.groupBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupBox2.Location = new System.Drawing.Point(0, 0);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(481, 266);
            this.groupBox2.TabIndex = 1;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Specific Tasks";
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tabPage1);
            this.tabControl1.Controls.Add(this.tabPage2);
            this.tabControl1.Controls.Add(this.tabPage3);
            this.tabControl1.Controls.Add(this.tabPage4);
            this.tabControl1.Controls.Add(this.tabPage7);
            this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl1.Location = new System.Drawing.Point(3, 16);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(475, 247);
            this.tabControl1.TabIndex = 0;
            // 
            // tabPage1
            // 
            this.tabPage1.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage1.Controls.Add(this.panel20);
            this.tabPage1.Controls.Add(this.panel12);
            this.tabPage1.Controls.Add(this.panel13);
            this.tabPage1.Controls.Add(this.panel11);
            this.tabPage1.Controls.Add(this.panel10);
            this.tabPage1.Controls.Add(this.panel7);
            this.tabPage1.Location = new System.Drawing.Point(4, 22);
            this.tabPage1.Name = "tabPage1";
            this.tabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage1.Size = new System.Drawing.Size(467, 221);
            this.tabPage1.TabIndex = 0;
            this.tabPage1.Text = "Level Compiling";
            // 
            // panel20
            // 
            this.panel20.Controls.Add(this.linkLabel1);
            this.panel20.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel20.Location = new System.Drawing.Point(3, 203);
            this.panel20.Name = "panel20";
            this.panel20.Size = new System.Drawing.Size(461, 15);
            this.panel20.TabIndex = 12;
            // 
            // linkLabel1
            // 
            this.linkLabel1.AutoSize = true;
            this.linkLabel1.Location = new System.Drawing.Point(3, 0);
            this.linkLabel1.Name = "linkLabel1";
            this.linkLabel1.Size = new System.Drawing.Size(121, 13);
            this.linkLabel1.TabIndex = 11;
            this.linkLabel1.TabStop = true;
            this.linkLabel1.Text = "What is level compiling?";
            this.linkLabel1.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkLabel1_LinkClicked);
            // 
            // panel12
            // 
            this.panel12.Controls.Add(this.levelcompile);
            this.panel12.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel12.Location = new System.Drawing.Point(3, 164);
            this.panel12.Name = "panel12";
            this.panel12.Size = new System.Drawing.Size(461, 25);
            this.panel12.TabIndex = 10;
            // 
            // levelcompile
            // 
            this.levelcompile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.levelcompile.Enabled = false;
            this.levelcompile.Location = new System.Drawing.Point(0, 0);
            this.levelcompile.Name = "levelcompile";
            this.levelcompile.Size = new System.Drawing.Size(461, 25);
            this.levelcompile.TabIndex = 0;
            this.levelcompile.Text = "Compile Level";
            this.levelcompile.UseVisualStyleBackColor = true;
            this.levelcompile.Click += new System.EventHandler(this.levelcompile_Click);
            // 
            // panel13
            // 
            this.panel13.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel13.Location = new System.Drawing.Point(3, 154);
            this.panel13.Name = "panel13";
            this.panel13.Size = new System.Drawing.Size(461, 10);
            this.panel13.TabIndex = 0;
            // 
            // panel11
            // 
            this.panel11.Controls.Add(this.LightQualityBox);
            this.panel11.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel11.Location = new System.Drawing.Point(3, 49);
            this.panel11.Name = "panel11";
            this.panel11.Size = new System.Drawing.Size(461, 105);
            this.panel11.TabIndex = 9;
            // 
            // LightQualityBox
            // 
            this.LightQualityBox.Controls.Add(this.panel18);
            this.LightQualityBox.Controls.Add(this.panel19);
            this.LightQualityBox.Controls.Add(this.panel17);
            this.LightQualityBox.Controls.Add(this.panel16);
            this.LightQualityBox.Controls.Add(this.panel15);
            this.LightQualityBox.Controls.Add(this.panel14);
            this.LightQualityBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LightQualityBox.Enabled = false;
            this.LightQualityBox.Location = new System.Drawing.Point(0, 0);
            this.LightQualityBox.Name = "LightQualityBox";
            this.LightQualityBox.Size = new System.Drawing.Size(461, 105);
            this.LightQualityBox.TabIndex = 7;
            this.LightQualityBox.TabStop = false;
            this.LightQualityBox.Text = "Light Quality";
            // 
            // panel18
            // 
            this.panel18.Controls.Add(this.lightquality);
            this.panel18.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel18.Location = new System.Drawing.Point(75, 16);
            this.panel18.Name = "panel18";
            this.panel18.Size = new System.Drawing.Size(312, 63);
            this.panel18.TabIndex = 6;
            // 
            // lightquality
            // 
            this.lightquality.BackColor = System.Drawing.SystemColors.Control;
            this.lightquality.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lightquality.Location = new System.Drawing.Point(0, 0);
            this.lightquality.Maximum = 8;
            this.lightquality.Name = "lightquality";
            this.lightquality.Size = new System.Drawing.Size(312, 63);
            this.lightquality.TabIndex = 9;
            this.lightquality.Value = 5;
            this.lightquality.Scroll += new System.EventHandler(this.lightquality_Scroll);
            // 
            // panel19
            // 
            this.panel19.Controls.Add(this.quality);
            this.panel19.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel19.Location = new System.Drawing.Point(75, 79);
            this.panel19.Name = "panel19";
            this.panel19.Size = new System.Drawing.Size(312, 23);
            this.panel19.TabIndex = 7;
            // 
            // quality
            // 
            this.quality.Dock = System.Windows.Forms.DockStyle.Fill;
            this.quality.Location = new System.Drawing.Point(0, 0);
            this.quality.Name = "quality";
            this.quality.Size = new System.Drawing.Size(312, 23);
            this.quality.TabIndex = 0;
            this.quality.Text = "Low";
            this.quality.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel17
            // 
            this.panel17.Controls.Add(this.label2);
            this.panel17.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel17.Location = new System.Drawing.Point(387, 16);
            this.panel17.Name = "panel17";
            this.panel17.Size = new System.Drawing.Size(41, 86);
            this.panel17.TabIndex = 5;
            // 
            // label2
            // 
            this.label2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label2.Location = new System.Drawing.Point(0, 0);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(41, 86);
            this.label2.TabIndex = 3;
            this.label2.Text = "Better";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel16
            // 
            this.panel16.Controls.Add(this.label1);
            this.panel16.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel16.Location = new System.Drawing.Point(33, 16);
            this.panel16.Name = "panel16";
            this.panel16.Size = new System.Drawing.Size(42, 86);
            this.panel16.TabIndex = 4;
            // 
            // label1
            // 
            this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label1.Location = new System.Drawing.Point(0, 0);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(42, 86);
            this.label1.TabIndex = 2;
            this.label1.Text = "Worse";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel15
            // 
            this.panel15.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel15.Location = new System.Drawing.Point(428, 16);
            this.panel15.Name = "panel15";
            this.panel15.Size = new System.Drawing.Size(30, 86);
            this.panel15.TabIndex = 1;
            // 
            // panel14
            // 
            this.panel14.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel14.Location = new System.Drawing.Point(3, 16);
            this.panel14.Name = "panel14";
            this.panel14.Size = new System.Drawing.Size(30, 86);
            this.panel14.TabIndex = 0;
            // 
            // panel10
            // 
            this.panel10.Controls.Add(this.compile);
            this.panel10.Controls.Add(this.light);
            this.panel10.Controls.Add(this.compilelight);
            this.panel10.Controls.Add(this.compilelightcompile);
            this.panel10.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel10.Location = new System.Drawing.Point(3, 26);
            this.panel10.Name = "panel10";
            this.panel10.Size = new System.Drawing.Size(461, 23);
            this.panel10.TabIndex = 8;
            // 
            // compile
            // 
            this.compile.AutoSize = true;
            this.compile.Checked = true;
            this.compile.Location = new System.Drawing.Point(3, 3);
            this.compile.Name = "compile";
            this.compile.Size = new System.Drawing.Size(86, 17);
            this.compile.TabIndex = 2;
            this.compile.TabStop = true;
            this.compile.Text = "Compile Only";
            this.compile.UseVisualStyleBackColor = true;
            this.compile.CheckedChanged += new System.EventHandler(this.compile_CheckedChanged);
            // 
            // light
            // 
            this.light.AutoSize = true;
            this.light.Location = new System.Drawing.Point(95, 3);
            this.light.Name = "light";
            this.light.Size = new System.Drawing.Size(72, 17);
            this.light.TabIndex = 3;
            this.light.Text = "Light Only";
            this.light.UseVisualStyleBackColor = true;
            this.light.CheckedChanged += new System.EventHandler(this.light_CheckedChanged);
            // 
            // compilelight
            // 
            this.compilelight.AutoSize = true;
            this.compilelight.Location = new System.Drawing.Point(173, 3);
            this.compilelight.Name = "compilelight";
            this.compilelight.Size = new System.Drawing.Size(109, 17);
            this.compilelight.TabIndex = 4;
            this.compilelight.Text = "Compile and Light";
            this.compilelight.UseVisualStyleBackColor = true;
            this.compilelight.CheckedChanged += new System.EventHandler(this.compilelight_CheckedChanged);
            // 
            // compilelightcompile
            // 
            this.compilelightcompile.AutoSize = true;
            this.compilelightcompile.Location = new System.Drawing.Point(288, 3);
            this.compilelightcompile.Name = "compilelightcompile";
            this.compilelightcompile.Size = new System.Drawing.Size(165, 17);
            this.compilelightcompile.TabIndex = 5;
            this.compilelightcompile.Text = "Compile, Light and Recompile";
            this.compilelightcompile.UseVisualStyleBackColor = true;
            this.compilelightcompile.CheckedChanged += new System.EventHandler(this.compilelightcompile_CheckedChanged);
            // 
            // panel7
            // 
            this.panel7.Controls.Add(this.panel9);
            this.panel7.Controls.Add(this.panel8);
            this.panel7.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel7.Location = new System.Drawing.Point(3, 3);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(461, 23);
            this.panel7.TabIndex = 6;
            // 
            // panel9
            // 
            this.panel9.Controls.Add(this.asstxt);
            this.panel9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel9.Location = new System.Drawing.Point(75, 0);
            this.panel9.Name = "panel9";
            this.panel9.Size = new System.Drawing.Size(386, 23);
            this.panel9.TabIndex = 3;
            // 
            // asstxt
            // 
            this.asstxt.Dock = System.Windows.Forms.DockStyle.Fill;
            this.asstxt.Location = new System.Drawing.Point(0, 0);
            this.asstxt.Name = "asstxt";
            this.asstxt.ReadOnly = true;
            this.asstxt.Size = new System.Drawing.Size(386, 20);
            this.asstxt.TabIndex = 1;
            this.asstxt.TabStop = false;
            this.asstxt.Text = "Select a .ass file to compile";
            // 
            // panel8
            // 
            this.panel8.Controls.Add(this.levelbrowse);
            this.panel8.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel8.Location = new System.Drawing.Point(0, 0);
            this.panel8.Name = "panel8";
            this.panel8.Size = new System.Drawing.Size(75, 23);
            this.panel8.TabIndex = 2;
            // 
            // levelbrowse
            // 
            this.levelbrowse.Dock = System.Windows.Forms.DockStyle.Fill;
            this.levelbrowse.Location = new System.Drawing.Point(0, 0);
            this.levelbrowse.Name = "levelbrowse";
            this.levelbrowse.Size = new System.Drawing.Size(75, 23);
            this.levelbrowse.TabIndex = 0;
            this.levelbrowse.Text = "Browse";
            this.levelbrowse.UseVisualStyleBackColor = true;
            this.levelbrowse.Click += new System.EventHandler(this.levelbrowse_Click);
            // 
            // tabPage2
            // 
            this.tabPage2.Controls.Add(this.panel27);
            this.tabPage2.Controls.Add(this.panel26);
            this.tabPage2.Location = new System.Drawing.Point(4, 22);
            this.tabPage2.Name = "tabPage2";
            this.tabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage2.Size = new System.Drawing.Size(467, 221);
            this.tabPage2.TabIndex = 1;
            this.tabPage2.Text = "Text Creation";
            this.tabPage2.UseVisualStyleBackColor = true;
            // 
            // panel27
            // 
            this.panel27.Controls.Add(this.tabControl2);
            this.panel27.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel27.Location = new System.Drawing.Point(3, 3);
            this.panel27.Name = "panel27";
            this.panel27.Size = new System.Drawing.Size(461, 200);
            this.panel27.TabIndex = 14;
            // 
            // tabControl2
            // 
            this.tabControl2.Controls.Add(this.tabPage5);
            this.tabControl2.Controls.Add(this.tabPage6);
            this.tabControl2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl2.Location = new System.Drawing.Point(0, 0);
            this.tabControl2.Name = "tabControl2";
            this.tabControl2.SelectedIndex = 0;
            this.tabControl2.Size = new System.Drawing.Size(461, 200);
            this.tabControl2.TabIndex = 12;
            // 
            // tabPage5
            // 
            this.tabPage5.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage5.Controls.Add(this.panel24);
            this.tabPage5.Controls.Add(this.panel21);
            this.tabPage5.Location = new System.Drawing.Point(4, 22);
            this.tabPage5.Name = "tabPage5";
            this.tabPage5.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage5.Size = new System.Drawing.Size(453, 174);
            this.tabPage5.TabIndex = 0;
            this.tabPage5.Text = "Compile from text File";
            // 
            // panel24
            // 
            this.panel24.Controls.Add(this.textfilecompile);
            this.panel24.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel24.Location = new System.Drawing.Point(3, 26);
            this.panel24.Name = "panel24";
            this.panel24.Size = new System.Drawing.Size(447, 25);
            this.panel24.TabIndex = 12;
            // 
            // textfilecompile
            // 
            this.textfilecompile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.textfilecompile.Enabled = false;
            this.textfilecompile.Location = new System.Drawing.Point(0, 0);
            this.textfilecompile.Name = "textfilecompile";
            this.textfilecompile.Size = new System.Drawing.Size(447, 25);
            this.textfilecompile.TabIndex = 0;
            this.textfilecompile.Text = "Compile Text";
            this.textfilecompile.UseVisualStyleBackColor = true;
            this.textfilecompile.Click += new System.EventHandler(this.textfilecompile_Click);
            // 
            // panel21
            // 
            this.panel21.Controls.Add(this.panel22);
            this.panel21.Controls.Add(this.panel23);
            this.panel21.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel21.Location = new System.Drawing.Point(3, 3);
            this.panel21.Name = "panel21";
            this.panel21.Size = new System.Drawing.Size(447, 23);
            this.panel21.TabIndex = 8;
            // 
            // panel22
            // 
            this.panel22.Controls.Add(this.textdoctxt);
            this.panel22.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel22.Location = new System.Drawing.Point(75, 0);
            this.panel22.Name = "panel22";
            this.panel22.Size = new System.Drawing.Size(372, 23);
            this.panel22.TabIndex = 3;
            // 
            // textdoctxt
            // 
            this.textdoctxt.Dock = System.Windows.Forms.DockStyle.Fill;
            this.textdoctxt.Location = new System.Drawing.Point(0, 0);
            this.textdoctxt.Name = "textdoctxt";
            this.textdoctxt.ReadOnly = true;
            this.textdoctxt.Size = new System.Drawing.Size(372, 20);
            this.textdoctxt.TabIndex = 1;
            this.textdoctxt.TabStop = false;
            this.textdoctxt.Text = "Select a unicode .txt file to compile";
            // 
            // panel23
            // 
            this.panel23.Controls.Add(this.textbrowse);
            this.panel23.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel23.Location = new System.Drawing.Point(0, 0);
            this.panel23.Name = "panel23";
            this.panel23.Size = new System.Drawing.Size(75, 23);
            this.panel23.TabIndex = 2;
            // 
            // textbrowse
            // 
            this.textbrowse.Dock = System.Windows.Forms.DockStyle.Fill;
            this.textbrowse.Location = new System.Drawing.Point(0, 0);
            this.textbrowse.Name = "textbrowse";
            this.textbrowse.Size = new System.Drawing.Size(75, 23);
            this.textbrowse.TabIndex = 0;
            this.textbrowse.Text = "Browse";
            this.textbrowse.UseVisualStyleBackColor = true;
            this.textbrowse.Click += new System.EventHandler(this.textbrowse_Click);
            // 
            // tabPage6
            // 
            this.tabPage6.Controls.Add(this.panel25);
            this.tabPage6.Controls.Add(this.panel28);
            this.tabPage6.Location = new System.Drawing.Point(4, 22);
            this.tabPage6.Name = "tabPage6";
            this.tabPage6.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage6.Size = new System.Drawing.Size(446, 168);
            this.tabPage6.TabIndex = 1;
            this.tabPage6.Text = "Compile from text Box";
            this.tabPage6.UseVisualStyleBackColor = true;
            // 
            // panel25
            // 
            this.panel25.Controls.Add(this.texttxt);
            this.panel25.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel25.Location = new System.Drawing.Point(3, 3);
            this.panel25.Name = "panel25";
            this.panel25.Size = new System.Drawing.Size(440, 137);
            this.panel25.TabIndex = 9;
            // 
            // texttxt
            // 
            this.texttxt.Dock = System.Windows.Forms.DockStyle.Fill;
            this.texttxt.Location = new System.Drawing.Point(0, 0);
            this.texttxt.Multiline = true;
            this.texttxt.Name = "texttxt";
            this.texttxt.Size = new System.Drawing.Size(440, 137);
            this.texttxt.TabIndex = 1;
            this.texttxt.TabStop = false;
            this.texttxt.Text = "Select text to compile.";
            // 
            // panel28
            // 
            this.panel28.Controls.Add(this.txtboxcompile);
            this.panel28.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel28.Location = new System.Drawing.Point(3, 140);
            this.panel28.Name = "panel28";
            this.panel28.Size = new System.Drawing.Size(440, 25);
            this.panel28.TabIndex = 13;
            // 
            // txtboxcompile
            // 
            this.txtboxcompile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtboxcompile.Location = new System.Drawing.Point(0, 0);
            this.txtboxcompile.Name = "txtboxcompile";
            this.txtboxcompile.Size = new System.Drawing.Size(440, 25);
            this.txtboxcompile.TabIndex = 0;
            this.txtboxcompile.Text = "Compile Text";
            this.txtboxcompile.UseVisualStyleBackColor = true;
            // 
            // panel26
            // 
            this.panel26.BackColor = System.Drawing.SystemColors.Control;
            this.panel26.Controls.Add(this.linkLabel2);
            this.panel26.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel26.Location = new System.Drawing.Point(3, 203);
            this.panel26.Name = "panel26";
            this.panel26.Size = new System.Drawing.Size(461, 15);
            this.panel26.TabIndex = 13;
            // 
            // linkLabel2
            // 
            this.linkLabel2.AutoSize = true;
            this.linkLabel2.Location = new System.Drawing.Point(3, 0);
            this.linkLabel2.Name = "linkLabel2";
            this.linkLabel2.Size = new System.Drawing.Size(110, 13);
            this.linkLabel2.TabIndex = 11;
            this.linkLabel2.TabStop = true;
            this.linkLabel2.Text = "What is unicode text?";
            this.linkLabel2.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkLabel2_LinkClicked);
            // 
            // tabPage3
            // 
            this.tabPage3.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage3.Controls.Add(this.panel33);
            this.tabPage3.Controls.Add(this.panel32);
            this.tabPage3.Controls.Add(this.panel29);
            this.tabPage3.Location = new System.Drawing.Point(4, 22);
            this.tabPage3.Name = "tabPage3";
            this.tabPage3.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage3.Size = new System.Drawing.Size(467, 221);
            this.tabPage3.TabIndex = 2;
            this.tabPage3.Text = "Bitmap Creation";
            // 
            // panel33
            // 
            this.panel33.Controls.Add(this.bitmapcompile);
            this.panel33.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel33.Location = new System.Drawing.Point(3, 26);
            this.panel33.Name = "panel33";
            this.panel33.Size = new System.Drawing.Size(461, 25);
            this.panel33.TabIndex = 15;
            // 
            // bitmapcompile
            // 
            this.bitmapcompile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.bitmapcompile.Enabled = false;
            this.bitmapcompile.Location = new System.Drawing.Point(0, 0);
            this.bitmapcompile.Name = "bitmapcompile";
            this.bitmapcompile.Size = new System.Drawing.Size(461, 25);
            this.bitmapcompile.TabIndex = 0;
            this.bitmapcompile.Text = "Compile Image";
            this.bitmapcompile.UseVisualStyleBackColor = true;
            this.bitmapcompile.Click += new System.EventHandler(this.bitmapcompile_Click);
            // 
            // panel32
            // 
            this.panel32.Controls.Add(this.linkLabel3);
            this.panel32.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel32.Location = new System.Drawing.Point(3, 203);
            this.panel32.Name = "panel32";
            this.panel32.Size = new System.Drawing.Size(461, 15);
            this.panel32.TabIndex = 14;
            // 
            // linkLabel3
            // 
            this.linkLabel3.AutoSize = true;
            this.linkLabel3.Location = new System.Drawing.Point(3, 0);
            this.linkLabel3.Name = "linkLabel3";
            this.linkLabel3.Size = new System.Drawing.Size(111, 13);
            this.linkLabel3.TabIndex = 11;
            this.linkLabel3.TabStop = true;
            this.linkLabel3.Text = "What is a .bitmap file?";
            this.linkLabel3.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkLabel3_LinkClicked);
            // 
            // panel29
            // 
            this.panel29.Controls.Add(this.panel30);
            this.panel29.Controls.Add(this.panel31);
            this.panel29.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel29.Location = new System.Drawing.Point(3, 3);
            this.panel29.Name = "panel29";
            this.panel29.Size = new System.Drawing.Size(461, 23);
            this.panel29.TabIndex = 9;
            // 
            // panel30
            // 
            this.panel30.Controls.Add(this.bitmaptxt);
            this.panel30.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel30.Location = new System.Drawing.Point(75, 0);
            this.panel30.Name = "panel30";
            this.panel30.Size = new System.Drawing.Size(386, 23);
            this.panel30.TabIndex = 3;
            // 
            // bitmaptxt
            // 
            this.bitmaptxt.Dock = System.Windows.Forms.DockStyle.Fill;
            this.bitmaptxt.Location = new System.Drawing.Point(0, 0);
            this.bitmaptxt.Name = "bitmaptxt";
            this.bitmaptxt.ReadOnly = true;
            this.bitmaptxt.Size = new System.Drawing.Size(386, 20);
            this.bitmaptxt.TabIndex = 1;
            this.bitmaptxt.TabStop = false;
            this.bitmaptxt.Text = "Select an image file to compile";
            // 
            // panel31
            // 
            this.panel31.Controls.Add(this.bitmapbrowse);
            this.panel31.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel31.Location = new System.Drawing.Point(0, 0);
            this.panel31.Name = "panel31";
            this.panel31.Size = new System.Drawing.Size(75, 23);
            this.panel31.TabIndex = 2;
            // 
            // bitmapbrowse
            // 
            this.bitmapbrowse.Dock = System.Windows.Forms.DockStyle.Fill;
            this.bitmapbrowse.Location = new System.Drawing.Point(0, 0);
            this.bitmapbrowse.Name = "bitmapbrowse";
            this.bitmapbrowse.Size = new System.Drawing.Size(75, 23);
            this.bitmapbrowse.TabIndex = 0;
            this.bitmapbrowse.Text = "Browse";
            this.bitmapbrowse.UseVisualStyleBackColor = true;
            this.bitmapbrowse.Click += new System.EventHandler(this.bitmapbrowse_Click);
            // 
            // tabPage4
            // 
            this.tabPage4.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage4.Controls.Add(this.panel37);
            this.tabPage4.Controls.Add(this.panel40);
            this.tabPage4.Controls.Add(this.panel39);
            this.tabPage4.Controls.Add(this.panel38);
            this.tabPage4.Controls.Add(this.panel34);
            this.tabPage4.Location = new System.Drawing.Point(4, 22);
            this.tabPage4.Name = "tabPage4";
            this.tabPage4.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage4.Size = new System.Drawing.Size(467, 221);
            this.tabPage4.TabIndex = 3;
            this.tabPage4.Text = "Packaging";
            // 
            // panel37
            // 
            this.panel37.Controls.Add(this.scenariocompile);
            this.panel37.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel37.Location = new System.Drawing.Point(3, 94);
            this.panel37.Name = "panel37";
            this.panel37.Size = new System.Drawing.Size(461, 25);
            this.panel37.TabIndex = 16;
            // 
            // scenariocompile
            // 
            this.scenariocompile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.scenariocompile.Enabled = false;
            this.scenariocompile.Location = new System.Drawing.Point(0, 0);
            this.scenariocompile.Name = "scenariocompile";
            this.scenariocompile.Size = new System.Drawing.Size(461, 25);
            this.scenariocompile.TabIndex = 0;
            this.scenariocompile.Text = "Package Level";
            this.scenariocompile.UseVisualStyleBackColor = true;
            this.scenariocompile.Click += new System.EventHandler(this.scenariocompile_Click);
            // 
            // panel40
            // 
            this.panel40.Controls.Add(this.panel42);
            this.panel40.Controls.Add(this.panel41);
            this.panel40.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel40.Location = new System.Drawing.Point(3, 71);
            this.panel40.Name = "panel40";
            this.panel40.Size = new System.Drawing.Size(461, 23);
            this.panel40.TabIndex = 19;
            // 
            // panel42
            // 
            this.panel42.Controls.Add(this.renamemaptxt);
            this.panel42.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel42.Location = new System.Drawing.Point(93, 0);
            this.panel42.Name = "panel42";
            this.panel42.Size = new System.Drawing.Size(368, 23);
            this.panel42.TabIndex = 5;
            // 
            // renamemaptxt
            // 
            this.renamemaptxt.Dock = System.Windows.Forms.DockStyle.Fill;
            this.renamemaptxt.Location = new System.Drawing.Point(0, 0);
            this.renamemaptxt.Name = "renamemaptxt";
            this.renamemaptxt.Size = new System.Drawing.Size(368, 20);
            this.renamemaptxt.TabIndex = 3;
            this.renamemaptxt.TextChanged += new System.EventHandler(this.renamemaptxt_TextChanged);
            // 
            // panel41
            // 
            this.panel41.Controls.Add(this.renamemap);
            this.panel41.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel41.Location = new System.Drawing.Point(0, 0);
            this.panel41.Name = "panel41";
            this.panel41.Size = new System.Drawing.Size(93, 23);
            this.panel41.TabIndex = 4;
            // 
            // renamemap
            // 
            this.renamemap.AutoSize = true;
            this.renamemap.Location = new System.Drawing.Point(3, 4);
            this.renamemap.Name = "renamemap";
            this.renamemap.Size = new System.Drawing.Size(89, 17);
            this.renamemap.TabIndex = 2;
            this.renamemap.Text = "Rename map";
            this.renamemap.UseVisualStyleBackColor = true;
            this.renamemap.CheckedChanged += new System.EventHandler(this.renamemap_CheckedChanged);
            // 
            // panel39
            // 
            this.panel39.Controls.Add(this.scenariotodefault);
            this.panel39.Controls.Add(this.scenariotocustom);
            this.panel39.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel39.Location = new System.Drawing.Point(3, 26);
            this.panel39.Name = "panel39";
            this.panel39.Size = new System.Drawing.Size(461, 45);
            this.panel39.TabIndex = 18;
            // 
            // scenariotodefault
            // 
            this.scenariotodefault.AutoSize = true;
            this.scenariotodefault.Location = new System.Drawing.Point(3, 26);
            this.scenariotodefault.Name = "scenariotodefault";
            this.scenariotodefault.Size = new System.Drawing.Size(229, 17);
            this.scenariotodefault.TabIndex = 1;
            this.scenariotodefault.Text = "Copy to default maps folder when complete";
            this.scenariotodefault.UseVisualStyleBackColor = true;
            this.scenariotodefault.CheckedChanged += new System.EventHandler(this.scenariotodefault_CheckedChanged);
            // 
            // scenariotocustom
            // 
            this.scenariotocustom.AutoSize = true;
            this.scenariotocustom.Location = new System.Drawing.Point(3, 3);
            this.scenariotocustom.Name = "scenariotocustom";
            this.scenariotocustom.Size = new System.Drawing.Size(231, 17);
            this.scenariotocustom.TabIndex = 0;
            this.scenariotocustom.Text = "Copy to custom maps folder when complete";
            this.scenariotocustom.UseVisualStyleBackColor = true;
            this.scenariotocustom.CheckedChanged += new System.EventHandler(this.scenariotocustom_CheckedChanged);
            // 
            // panel38
            // 
            this.panel38.Controls.Add(this.linkLabel4);
            this.panel38.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel38.Location = new System.Drawing.Point(3, 203);
            this.panel38.Name = "panel38";
            this.panel38.Size = new System.Drawing.Size(461, 15);
            this.panel38.TabIndex = 17;
            // 
            // linkLabel4
            // 
            this.linkLabel4.AutoSize = true;
            this.linkLabel4.Location = new System.Drawing.Point(3, 0);
            this.linkLabel4.Name = "linkLabel4";
            this.linkLabel4.Size = new System.Drawing.Size(134, 13);
            this.linkLabel4.TabIndex = 11;
            this.linkLabel4.TabStop = true;
            this.linkLabel4.Text = "What is a packaged level?";
            this.linkLabel4.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkLabel4_LinkClicked);
            // 
            // panel34
            // 
            this.panel34.Controls.Add(this.panel35);
            this.panel34.Controls.Add(this.panel36);
            this.panel34.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel34.Location = new System.Drawing.Point(3, 3);
            this.panel34.Name = "panel34";
            this.panel34.Size = new System.Drawing.Size(461, 23);
            this.panel34.TabIndex = 10;
            // 
            // panel35
            // 
            this.panel35.Controls.Add(this.scenariotxt);
            this.panel35.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel35.Location = new System.Drawing.Point(75, 0);
            this.panel35.Name = "panel35";
            this.panel35.Size = new System.Drawing.Size(386, 23);
            this.panel35.TabIndex = 3;
            // 
            // scenariotxt
            // 
            this.scenariotxt.Dock = System.Windows.Forms.DockStyle.Fill;
            this.scenariotxt.Location = new System.Drawing.Point(0, 0);
            this.scenariotxt.Name = "scenariotxt";
            this.scenariotxt.ReadOnly = true;
            this.scenariotxt.Size = new System.Drawing.Size(386, 20);
            this.scenariotxt.TabIndex = 1;
            this.scenariotxt.TabStop = false;
            this.scenariotxt.Text = "Select a .scenario file to package";
            // 
            // panel36
            // 
            this.panel36.Controls.Add(this.scenariobrowse);
            this.panel36.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel36.Location = new System.Drawing.Point(0, 0);
            this.panel36.Name = "panel36";
            this.panel36.Size = new System.Drawing.Size(75, 23);
            this.panel36.TabIndex = 2;
            // 
            // scenariobrowse
            // 
            this.scenariobrowse.Dock = System.Windows.Forms.DockStyle.Fill;
            this.scenariobrowse.Location = new System.Drawing.Point(0, 0);
            this.scenariobrowse.Name = "scenariobrowse";
            this.scenariobrowse.Size = new System.Drawing.Size(75, 23);
            this.scenariobrowse.TabIndex = 0;
            this.scenariobrowse.Text = "Browse";
            this.scenariobrowse.UseVisualStyleBackColor = true;
            this.scenariobrowse.Click += new System.EventHandler(this.scenariobrowse_Click);
            // 
            // tabPage7
            // 
            this.tabPage7.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage7.Controls.Add(this.mm);
            this.tabPage7.Controls.Add(this.obrotia);
            this.tabPage7.Location = new System.Drawing.Point(4, 22);
            this.tabPage7.Name = "tabPage7";
            this.tabPage7.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage7.Size = new System.Drawing.Size(467, 221);
            this.tabPage7.TabIndex = 4;
            this.tabPage7.Text = "About";
            // 
            // mm
            // 
            this.mm.AutoSize = true;
            this.mm.Location = new System.Drawing.Point(104, 3);
            this.mm.Name = "mm";
            this.mm.Size = new System.Drawing.Size(71, 13);
            this.mm.TabIndex = 1;
            this.mm.TabStop = true;
            this.mm.Text = "LanbeTix";
            this.mm.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.mm_LinkClicked);
            // 
            // obrotia
            // 
            this.obrotia.AutoSize = true;
            this.obrotia.Location = new System.Drawing.Point(6, 3);
            this.obrotia.Name = "obrotia";
            this.obrotia.Size = new System.Drawing.Size(92, 13);
            this.obrotia.TabIndex = 0;
            this.obrotia.TabStop = true;
            this.obrotia.Text = "Modding Crew";
            this.obrotia.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.obrotia_LinkClicked);
            // 
            // panel1
            // 
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(527, 23);
            this.panel1.TabIndex = 2;
            // 
            // panel2
            // 
            this.panel2.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel2.Location = new System.Drawing.Point(0, 371);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(527, 23);
            this.panel2.TabIndex = 3;
            // 
            // panel3
            // 
            this.panel3.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel3.Location = new System.Drawing.Point(0, 23);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(23, 348);
            this.panel3.TabIndex = 4;
            // 
            // panel4
            // 
            this.panel4.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel4.Location = new System.Drawing.Point(504, 23);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(23, 348);
            this.panel4.TabIndex = 6;
            // 
            // panel5
            // 
            this.panel5.Controls.Add(this.groupBox1);
            this.panel5.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel5.Location = new System.Drawing.Point(23, 23);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(481, 82);
            this.panel5.TabIndex = 7;
            // 
            // panel6
            // 
            this.panel6.Controls.Add(this.groupBox2);
            this.panel6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel6.Location = new System.Drawing.Point(23, 105);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(481, 266);
            this.panel6.TabIndex = 8;
            // 
            // alteration
            // 
            this.alteration.Location = new System.Drawing.Point(3, 6);
            this.alteration.Name = "alteration";
            this.alteration.Size = new System.Drawing.Size(150, 25);
            this.alteration.TabIndex = 7;
            this.alteration.Text = "Run Alteration";
            this.alteration.UseVisualStyleBackColor = true;
            this.alteration.Click += new System.EventHandler(this.alteration_Click);
            // 
            // tabPage13
            // 
            this.tabPage13.BackColor = System.Drawing.SystemColors.Control;
            this.tabPage13.Controls.Add(this.max);
            this.tabPage13.Location = new System.Drawing.Point(4, 22);
            this.tabPage13.Name = "tabPage13";
            this.tabPage13.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage13.Size = new System.Drawing.Size(467, 37);
            this.tabPage13.TabIndex = 5;
            this.tabPage13.Text = "3DS";
            // 
            // max
            // 
            this.max.Location = new System.Drawing.Point(0, 6);
            this.max.Name = "max";
            this.max.Size = new System.Drawing.Size(150, 25);
            this.max.TabIndex = 8;
            this.max.Text = "Run 3DS";
            this.max.UseVisualStyleBackColor = true;
            this.max.Click += new System.EventHandler(this.max_Click);
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(527, 394);
            this.Controls.Add(this.panel6);
            this.Controls.Add(this.panel5);
            this.Controls.Add(this.panel3);
            this.Controls.Add(this.panel4);
            this.Controls.Add(this.panel2);
            this.Controls.Add(this.panel1);
            this.MinimumSize = new System.Drawing.Size(543, 430);
            this.Name = "Form1";
            this.Text = "Halo 2 Map Editor Launcher";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.groupBox1.ResumeLayout(false);
            this.tabControl3.ResumeLayout(false);
            this.tabPage8.ResumeLayout(false);
            this.tabPage9.ResumeLayout(false);
            this.tabPage10.ResumeLayout(false);
            this.tabPage11.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.tabControl1.ResumeLayout(false);
            this.tabPage1.ResumeLayout(false);
            this.panel20.ResumeLayout(false);
            this.panel20.PerformLayout();
            this.panel12.ResumeLayout(false);
            this.panel11.ResumeLayout(false);
            this.LightQualityBox.ResumeLayout(false);
            this.panel18.ResumeLayout(false);
            this.panel18.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lightquality)).EndInit();
            this.panel19.ResumeLayout(false);
            this.panel17.ResumeLayout(false);
            this.panel16.ResumeLayout(false);
            this.panel10.ResumeLayout(false);
            this.panel10.PerformLayout();
            this.panel7.ResumeLayout(false);
            this.panel9.ResumeLayout(false);
            this.panel9.PerformLayout();
            this.panel8.ResumeLayout(false);
            this.tabPage2.ResumeLayout(false);
            this.panel27.ResumeLayout(false);
            this.tabControl2.ResumeLayout(false);
            this.tabPage5.ResumeLayout(false);
            this.panel24.ResumeLayout(false);
            this.panel21.ResumeLayout(false);
            this.panel22.ResumeLayout(false);
            this.panel22.PerformLayout();
            this.panel23.ResumeLayout(false);
            this.tabPage6.ResumeLayout(false);
            this.panel25.ResumeLayout(false);
            this.panel25.PerformLayout();
            this.panel28.ResumeLayout(false);
            this.panel26.ResumeLayout(false);
            this.panel26.PerformLayout();
            this.tabPage3.ResumeLayout(false);
            this.panel33.ResumeLayout(false);
            this.panel32.ResumeLayout(false);
            this.panel32.PerformLayout();
            this.panel29.ResumeLayout(false);
            this.panel30.ResumeLayout(false);
            this.panel30.PerformLayout();
            this.panel31.ResumeLayout(false);
            this.tabPage4.ResumeLayout(false);
            this.panel37.ResumeLayout(false);
            this.panel40.ResumeLayout(false);
            this.panel42.ResumeLayout(false);
            this.panel42.PerformLayout();
            this.panel41.ResumeLayout(false);
            this.panel41.PerformLayout();
            this.panel39.ResumeLayout(false);
            this.panel39.PerformLayout();
            this.panel38.ResumeLayout(false);
            this.panel38.PerformLayout();
            this.panel34.ResumeLayout(false);
            this.panel35.ResumeLayout(false);
            this.panel35.PerformLayout();
            this.panel36.ResumeLayout(false);
            this.tabPage7.ResumeLayout(false);
            this.tabPage7.PerformLayout();
            this.panel5.ResumeLayout(false);
            this.panel6.ResumeLayout(false);
            this.tabPage13.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tabPage1;
        private System.Windows.Forms.TabPage tabPage2;
        private System.Windows.Forms.TabPage tabPage3;
        private System.Windows.Forms.TabPage tabPage4;
        private System.Windows.Forms.Button halo;
        private System.Windows.Forms.Button guerilla;
        private System.Windows.Forms.Button sapien;
        private System.Windows.Forms.Button guerillaunlocked;
        private System.Windows.Forms.TextBox asstxt;
        private System.Windows.Forms.Button levelbrowse;
        private System.Windows.Forms.RadioButton compilelight;
        private System.Windows.Forms.RadioButton light;
        private System.Windows.Forms.RadioButton compile;
        private System.Windows.Forms.RadioButton compilelightcompile;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.Panel panel6;
        private System.Windows.Forms.Panel panel7;
        private System.Windows.Forms.Panel panel9;
        private System.Windows.Forms.Panel panel8;
        private System.Windows.Forms.Panel panel11;
        private System.Windows.Forms.GroupBox LightQualityBox;
        private System.Windows.Forms.Panel panel10;
        private System.Windows.Forms.Panel panel12;
        private System.Windows.Forms.Button levelcompile;
        private System.Windows.Forms.Panel panel13;
        private System.Windows.Forms.Panel panel15;
        private System.Windows.Forms.Panel panel14;
        private System.Windows.Forms.Panel panel17;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Panel panel16;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel panel18;
        private System.Windows.Forms.Panel panel19;
        private System.Windows.Forms.Label quality;
        private System.Windows.Forms.TrackBar lightquality;
        private System.Windows.Forms.LinkLabel linkLabel1;
        private System.Windows.Forms.Panel panel20;
        private System.Windows.Forms.TabControl tabControl2;
        private System.Windows.Forms.TabPage tabPage5;
        private System.Windows.Forms.Panel panel24;
        private System.Windows.Forms.Button textfilecompile;
        private System.Windows.Forms.Panel panel21;
        private System.Windows.Forms.Panel panel22;
        private System.Windows.Forms.TextBox textdoctxt;
        private System.Windows.Forms.Panel panel23;
        private System.Windows.Forms.Button textbrowse;
        private System.Windows.Forms.TabPage tabPage6;
        private System.Windows.Forms.Panel panel25;
        private System.Windows.Forms.TextBox texttxt;
        private System.Windows.Forms.Panel panel28;
        private System.Windows.Forms.Button txtboxcompile;
        private System.Windows.Forms.Panel panel27;
        private System.Windows.Forms.Panel panel26;
        private System.Windows.Forms.LinkLabel linkLabel2;
        private System.Windows.Forms.Panel panel32;
        private System.Windows.Forms.LinkLabel linkLabel3;
        private System.Windows.Forms.Panel panel29;
        private System.Windows.Forms.Panel panel30;
        private System.Windows.Forms.TextBox bitmaptxt;
        private System.Windows.Forms.Panel panel31;
        private System.Windows.Forms.Button bitmapbrowse;
        private System.Windows.Forms.Panel panel33;
        private System.Windows.Forms.Button bitmapcompile;
        private System.Windows.Forms.Panel panel38;
        private System.Windows.Forms.LinkLabel linkLabel4;
        private System.Windows.Forms.Panel panel37;
        private System.Windows.Forms.Button scenariocompile;
        private System.Windows.Forms.Panel panel34;
        private System.Windows.Forms.Panel panel35;
        private System.Windows.Forms.TextBox scenariotxt;
        private System.Windows.Forms.Panel panel36;
        private System.Windows.Forms.Button scenariobrowse;
        private System.Windows.Forms.Panel panel39;
        private System.Windows.Forms.CheckBox scenariotocustom;
        private System.Windows.Forms.CheckBox scenariotodefault;
        private System.Windows.Forms.TextBox renamemaptxt;
        private System.Windows.Forms.CheckBox renamemap;
        private System.Windows.Forms.Panel panel40;
        private System.Windows.Forms.Panel panel42;
        private System.Windows.Forms.Panel panel41;
        private System.Windows.Forms.TabPage tabPage7;
        private System.Windows.Forms.LinkLabel obrotia;
        private System.Windows.Forms.LinkLabel mm;
        private System.Windows.Forms.Button gravemind;
        private System.Windows.Forms.TabControl tabControl3;
        private System.Windows.Forms.TabPage tabPage8;
        private System.Windows.Forms.TabPage tabPage9;
        private System.Windows.Forms.TabPage tabPage10;
        private System.Windows.Forms.TabPage tabPage11;
        private System.Windows.Forms.TabPage tabPage12;
        private System.Windows.Forms.Button entity;
        private System.Windows.Forms.Button alteration;
        private System.Windows.Forms.TabPage tabPage13;
        private System.Windows.Forms.Button max;
    }
}
