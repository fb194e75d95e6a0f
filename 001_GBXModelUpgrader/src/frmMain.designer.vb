<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents flipFace As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents shaderPathText As System.Windows.Forms.TextBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents materialList As System.Windows.Forms.ListBox
	Public WithEvents nodeList As System.Windows.Forms.ListBox
	Public WithEvents markerList As System.Windows.Forms.ListBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	Public CommonDialog1Font As System.Windows.Forms.FontDialog
	Public CommonDialog1Color As System.Windows.Forms.ColorDialog
	Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    Public dlgCommonDialogOpen As System.Windows.Forms.OpenFileDialog
    Public WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.uvFix = New System.Windows.Forms.CheckBox
        Me.flipTri = New System.Windows.Forms.CheckBox
        Me.flipNormal = New System.Windows.Forms.CheckBox
        Me.flipFace = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.applybtn1 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.selectedGeometryText = New System.Windows.Forms.TextBox
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.shaderNameText = New System.Windows.Forms.TextBox
        Me.Command2 = New System.Windows.Forms.Button
        Me.shaderPathText = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.geometryTree = New System.Windows.Forms.TreeView
        Me.materialList = New System.Windows.Forms.ListBox
        Me.nodeList = New System.Windows.Forms.ListBox
        Me.markerList = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Command1 = New System.Windows.Forms.Button
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.CommonDialog1Font = New System.Windows.Forms.FontDialog
        Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog
        Me.dlgCommonDialogOpen = New System.Windows.Forms.OpenFileDialog
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.PreferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreferencesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.StatusStripLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.sourcePath = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.targetPath = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Frame2.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uvFix
        '
        Me.uvFix.AutoSize = True
        Me.uvFix.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uvFix.Location = New System.Drawing.Point(188, 39)
        Me.uvFix.Name = "uvFix"
        Me.uvFix.Size = New System.Drawing.Size(64, 19)
        Me.uvFix.TabIndex = 21
        Me.uvFix.Text = "UV Fix"
        Me.ToolTip1.SetToolTip(Me.uvFix, "Rescales the coordinates of the UVs by multiplying the Y texture coordinate by 2." & _
                " Use if you notice the texture coordinates are out of place. ")
        Me.uvFix.UseVisualStyleBackColor = True
        '
        'flipTri
        '
        Me.flipTri.AutoSize = True
        Me.flipTri.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.flipTri.Location = New System.Drawing.Point(8, 63)
        Me.flipTri.Name = "flipTri"
        Me.flipTri.Size = New System.Drawing.Size(129, 19)
        Me.flipTri.TabIndex = 17
        Me.flipTri.Text = "Replicate First Index"
        Me.ToolTip1.SetToolTip(Me.flipTri, "Attempts to flip the face orientation by replicating the first index in the trian" & _
                "gle strip. Use this along with the reverse index option if it doesn't work by its" & _
                "elf.")
        Me.flipTri.UseVisualStyleBackColor = True
        '
        'flipNormal
        '
        Me.flipNormal.AutoSize = True
        Me.flipNormal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.flipNormal.Location = New System.Drawing.Point(101, 39)
        Me.flipNormal.Name = "flipNormal"
        Me.flipNormal.Size = New System.Drawing.Size(90, 19)
        Me.flipNormal.TabIndex = 17
        Me.flipNormal.Text = "Flip Normals"
        Me.ToolTip1.SetToolTip(Me.flipNormal, "Flips the geometry normals, binormals, and tangents. Use if the geometry was pre" & _
                "-flipped before export.")
        Me.flipNormal.UseVisualStyleBackColor = True
        '
        'flipFace
        '
        Me.flipFace.BackColor = System.Drawing.SystemColors.Control
        Me.flipFace.Cursor = System.Windows.Forms.Cursors.Default
        Me.flipFace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.flipFace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flipFace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.flipFace.Location = New System.Drawing.Point(8, 40)
        Me.flipFace.Name = "flipFace"
        Me.flipFace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.flipFace.Size = New System.Drawing.Size(97, 17)
        Me.flipFace.TabIndex = 16
        Me.flipFace.Text = "Reverse Index"
        Me.ToolTip1.SetToolTip(Me.flipFace, resources.GetString("flipFace.ToolTip"))
        Me.flipFace.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.uvFix)
        Me.Frame2.Controls.Add(Me.applybtn1)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.selectedGeometryText)
        Me.Frame2.Controls.Add(Me.flipTri)
        Me.Frame2.Controls.Add(Me.flipNormal)
        Me.Frame2.Controls.Add(Me.flipFace)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(12, 193)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(407, 88)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Geometries Options"
        '
        'applybtn1
        '
        Me.applybtn1.BackColor = System.Drawing.SystemColors.Control
        Me.applybtn1.Cursor = System.Windows.Forms.Cursors.Default
        Me.applybtn1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.applybtn1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.applybtn1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.applybtn1.Location = New System.Drawing.Point(333, 61)
        Me.applybtn1.Name = "applybtn1"
        Me.applybtn1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.applybtn1.Size = New System.Drawing.Size(68, 20)
        Me.applybtn1.TabIndex = 20
        Me.applybtn1.Text = "Apply"
        Me.applybtn1.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 14)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Selected Geometry:"
        '
        'selectedGeometryText
        '
        Me.selectedGeometryText.AcceptsReturn = True
        Me.selectedGeometryText.BackColor = System.Drawing.SystemColors.Control
        Me.selectedGeometryText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.selectedGeometryText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.selectedGeometryText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.selectedGeometryText.Location = New System.Drawing.Point(112, 18)
        Me.selectedGeometryText.MaxLength = 0
        Me.selectedGeometryText.Name = "selectedGeometryText"
        Me.selectedGeometryText.ReadOnly = True
        Me.selectedGeometryText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.selectedGeometryText.Size = New System.Drawing.Size(289, 20)
        Me.selectedGeometryText.TabIndex = 18
        Me.selectedGeometryText.Text = "No geometry selected."
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Button3)
        Me.Frame5.Controls.Add(Me.Label8)
        Me.Frame5.Controls.Add(Me.shaderNameText)
        Me.Frame5.Controls.Add(Me.Command2)
        Me.Frame5.Controls.Add(Me.shaderPathText)
        Me.Frame5.Controls.Add(Me.Label5)
        Me.Frame5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(12, 282)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(407, 96)
        Me.Frame5.TabIndex = 9
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Material Reference Editor"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.Enabled = False
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Location = New System.Drawing.Point(333, 71)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(68, 20)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "Apply"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 14)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Selected Material:"
        '
        'shaderNameText
        '
        Me.shaderNameText.AcceptsReturn = True
        Me.shaderNameText.BackColor = System.Drawing.SystemColors.Control
        Me.shaderNameText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.shaderNameText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.shaderNameText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.shaderNameText.Location = New System.Drawing.Point(108, 23)
        Me.shaderNameText.MaxLength = 0
        Me.shaderNameText.Name = "shaderNameText"
        Me.shaderNameText.ReadOnly = True
        Me.shaderNameText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.shaderNameText.Size = New System.Drawing.Size(262, 20)
        Me.shaderNameText.TabIndex = 14
        Me.shaderNameText.Text = "No material selected."
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(376, 48)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(25, 17)
        Me.Command2.TabIndex = 13
        Me.Command2.Text = "..."
        Me.Command2.UseVisualStyleBackColor = False
        '
        'shaderPathText
        '
        Me.shaderPathText.AcceptsReturn = True
        Me.shaderPathText.AllowDrop = True
        Me.shaderPathText.BackColor = System.Drawing.SystemColors.Window
        Me.shaderPathText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.shaderPathText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.shaderPathText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.shaderPathText.Location = New System.Drawing.Point(108, 49)
        Me.shaderPathText.MaxLength = 0
        Me.shaderPathText.Name = "shaderPathText"
        Me.shaderPathText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.shaderPathText.Size = New System.Drawing.Size(262, 20)
        Me.shaderPathText.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(30, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(73, 19)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Shader Path:"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.geometryTree)
        Me.Frame1.Controls.Add(Me.materialList)
        Me.Frame1.Controls.Add(Me.nodeList)
        Me.Frame1.Controls.Add(Me.markerList)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(425, 27)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(226, 351)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Tag information"
        '
        'geometryTree
        '
        Me.geometryTree.Location = New System.Drawing.Point(6, 132)
        Me.geometryTree.Name = "geometryTree"
        Me.geometryTree.Size = New System.Drawing.Size(209, 102)
        Me.geometryTree.TabIndex = 9
        '
        'materialList
        '
        Me.materialList.BackColor = System.Drawing.SystemColors.Window
        Me.materialList.Cursor = System.Windows.Forms.Cursors.Default
        Me.materialList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.materialList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.materialList.ItemHeight = 14
        Me.materialList.Location = New System.Drawing.Point(6, 252)
        Me.materialList.Name = "materialList"
        Me.materialList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.materialList.Size = New System.Drawing.Size(209, 88)
        Me.materialList.TabIndex = 4
        '
        'nodeList
        '
        Me.nodeList.BackColor = System.Drawing.SystemColors.Window
        Me.nodeList.Cursor = System.Windows.Forms.Cursors.Default
        Me.nodeList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodeList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nodeList.ItemHeight = 14
        Me.nodeList.Location = New System.Drawing.Point(8, 79)
        Me.nodeList.Name = "nodeList"
        Me.nodeList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nodeList.Size = New System.Drawing.Size(209, 32)
        Me.nodeList.TabIndex = 2
        '
        'markerList
        '
        Me.markerList.BackColor = System.Drawing.SystemColors.Window
        Me.markerList.Cursor = System.Windows.Forms.Cursors.Default
        Me.markerList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.markerList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.markerList.ItemHeight = 14
        Me.markerList.Location = New System.Drawing.Point(8, 30)
        Me.markerList.Name = "markerList"
        Me.markerList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.markerList.Size = New System.Drawing.Size(209, 32)
        Me.markerList.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 237)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(121, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Materials"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(89, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Geometries"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(121, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Nodes"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Markers"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Enabled = False
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(318, 69)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(83, 20)
        Me.Command1.TabIndex = 10
        Me.Command1.Text = "Upgrade tag"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.PreferencesToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(659, 24)
        Me.MainMenu1.TabIndex = 16
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(155, 22)
        Me.mnuFileOpen.Text = "&Open..."
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(155, 22)
        Me.mnuFileExit.Text = "E&xit"
        '
        'PreferencesToolStripMenuItem
        '
        Me.PreferencesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreferencesToolStripMenuItem1})
        Me.PreferencesToolStripMenuItem.Name = "PreferencesToolStripMenuItem"
        Me.PreferencesToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.PreferencesToolStripMenuItem.Text = "Edit"
        '
        'PreferencesToolStripMenuItem1
        '
        Me.PreferencesToolStripMenuItem1.Name = "PreferencesToolStripMenuItem1"
        Me.PreferencesToolStripMenuItem1.Size = New System.Drawing.Size(135, 22)
        Me.PreferencesToolStripMenuItem1.Text = "Preferences"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1, Me.ProgressBar1, Me.StatusStripLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 391)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusStrip1.Size = New System.Drawing.Size(659, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 17
        Me.StatusStrip1.Text = "StatusStrip11"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        Me.StatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(150, 16)
        '
        'StatusStripLabel1
        '
        Me.StatusStripLabel1.Name = "StatusStripLabel1"
        Me.StatusStripLabel1.Size = New System.Drawing.Size(60, 17)
        Me.StatusStripLabel1.Text = "Welcome!"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.sourcePath)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.targetPath)
        Me.GroupBox1.Controls.Add(Me.Command1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 90)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(407, 97)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Upgrade GBXModel"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(49, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 14)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Export to:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 14)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "GBXModel Source:"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(376, 20)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 20)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'sourcePath
        '
        Me.sourcePath.AllowDrop = True
        Me.sourcePath.Location = New System.Drawing.Point(108, 20)
        Me.sourcePath.Name = "sourcePath"
        Me.sourcePath.ReadOnly = True
        Me.sourcePath.Size = New System.Drawing.Size(262, 20)
        Me.sourcePath.TabIndex = 13
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(376, 46)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 20)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'targetPath
        '
        Me.targetPath.AllowDrop = True
        Me.targetPath.Enabled = False
        Me.targetPath.Location = New System.Drawing.Point(108, 46)
        Me.targetPath.Name = "targetPath"
        Me.targetPath.Size = New System.Drawing.Size(262, 20)
        Me.targetPath.TabIndex = 11
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = Global.GBXModel_Upgrader.My.Resources.Resources.banner1
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.Location = New System.Drawing.Point(12, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(407, 57)
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(659, 413)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(10, 50)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "GBXModel Upgrader"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents flipNormal As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents sourcePath As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents targetPath As System.Windows.Forms.TextBox
    Public WithEvents shaderNameText As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PreferencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreferencesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents StatusStripLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents flipTri As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents selectedGeometryText As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents geometryTree As System.Windows.Forms.TreeView
    Public WithEvents applybtn1 As System.Windows.Forms.Button
    Friend WithEvents uvFix As System.Windows.Forms.CheckBox
End Class
