Option Strict Off
Option Explicit On
Friend Class frmMain
	Inherits System.Windows.Forms.Form

    Dim markerCount As Integer
	Dim nodeCount As Integer
	Dim regionCount As Integer
	Dim geometryCount As Integer
	Dim shaderCount As Integer
	
	Dim xMax As Single = 0
	Dim xMin As Single = 0
	Dim yMax As Single = 0
	Dim yMin As Single = 0
	Dim zMax As Single = 0
	Dim zMin As Single = 0
	Dim txMax As Single = 0
	Dim txMin As Single = 0
	Dim tyMax As Single = 0
	Dim tyMin As Single = 0
	
	
	
	Public Sub mnuFileExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileExit.Click
		
		Me.Close()
	End Sub
	
	Public Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Click
		loadModel()
	End Sub
	
	Private Sub Timer1_Timer()
		Me.Refresh()
	End Sub
	
	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		upgradeModel()
	End Sub
	
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		loadModel()
	End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim renPath As String
        With CommonDialog1Save
            .Title = "Select upgraded tag destination"
            .Filter = "Render_Model Tag (*.render_model)|*.render_model"
            .RestoreDirectory = False
            .DefaultExt = ".render_model"
            .FileName = gbxmodel1.name & ".render_model"
            .InitialDirectory = My.Settings.DefaultH2EKPath & "\tags\"
            .ShowDialog()
            If Len(.FileName) = 0 Then Exit Sub
            renPath = .FileName
        End With
		targetPath.Text = renPath
		' Upgrading stays disabled until a target path has been chosen here.
		Command1.Enabled = True
		StatusStripLabel1.Text = "Click the upgrade button to upgrade your model."
	End Sub
	
	Private Sub PreferencesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem1.Click
		Form1.Show()
	End Sub
	
	Private Sub materialList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles materialList.SelectedIndexChanged
		Dim shaderName() As String
		materialList.Update()
		Button3.Enabled = True
		' Clearing the list raises this event with index -1, so only a real selection is read.
		If materialList.SelectedIndex >= 0 Then
			shaderPathText.Text = gbxmodel1.shaders(materialList.SelectedIndex).path
			' The shader name is the last "\" segment of the path; a path with no "\" shows whole.
			shaderName = Split(gbxmodel1.shaders(materialList.SelectedIndex).path, "\")
			shaderNameText.Text = shaderName(shaderName.GetUpperBound(0))
		End If
	End Sub
	
	Private Sub shaderPathText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shaderPathText.TextChanged
		
	End Sub
	
	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		Dim c As Integer
		gbxmodel1.shaders(materialList.SelectedIndex).path = shaderPathText.Text
		
		' The list is rebuilt so the entry shows the new path, numbered from 1 while the shader
		' index stays 0-based; rebuilding leaves nothing selected.
		materialList.Items.Clear()
		For c = 0 To gbxmodel1.shaderCount - 1
			materialList.Items.Add(CStr(c + 1) & ") " & gbxmodel1.shaders(c).path)
		Next 
	End Sub
	
	Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
		Dim shaderPath As String
		Dim shaderName() As String

        With dlgCommonDialogOpen
            .Reset()
            .FileName = ""
            .RestoreDirectory = False
            .Title = "Select shader tag"
            .Filter = "Shader Tag (*.shader)|*.shader"
            .InitialDirectory = My.Settings.DefaultH2EKPath & "\tags\"
            .ShowDialog()
            If Len(.FileName) = 0 Then Exit Sub
            shaderPath = .FileName
        End With
		' Strips the tags root and the ".shader" extension to get a tags-relative reference, e.g.
		' root\tags\a\b.shader becomes a\b. Replace is case-sensitive and removes every match, so
		' a path outside the root, or cased differently, keeps its prefix.
		shaderPath = shaderPath.Replace(My.Settings.DefaultH2EKPath & "\tags\", "")
		shaderPath = shaderPath.Replace(".shader", "")
		shaderPathText.Text = shaderPath
		shaderName = Split(shaderPath, "\")
		shaderNameText.Text = shaderName(shaderName.GetUpperBound(0))
	End Sub
	
	Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The per-part options stay disabled until a geometry or part node is selected in the
        ' tree.
        flipFace.Enabled = False
        flipNormal.Enabled = False
        flipTri.Enabled = False
		uvFix.Enabled = False
		applybtn1.Enabled = False
		
	End Sub
	
	Private Sub flipFace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flipFace.CheckedChanged
		
	End Sub
	
	Private Sub flipNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flipNormal.CheckedChanged, flipTri.CheckedChanged
		
	End Sub
	
	Private Sub flipFace_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles flipFace.MouseClick
		
	End Sub
	
	Private Sub flipNormal_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles flipNormal.MouseClick
		
	End Sub
	
	''' <summary>
	''' Node paths split on the tree's "\" separator: one segment is a geometry node, two is a part
	''' node. Each node's text carries a 1-based number after its first underscore, so "x_3" gives
	''' index 2.
	''' </summary>
	Private Sub geometryTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles geometryTree.AfterSelect
		Dim geometryIndex, partIndex As Integer
		
        selectedGeometryText.Text = geometryTree.SelectedNode.FullPath
        Dim pathSplit() As String = Split(geometryTree.SelectedNode.FullPath.ToString, "\")
		
		If pathSplit.Length = 2 Then
            geometryIndex = CInt(Split(pathSplit(0), "_")(1)) - 1
            partIndex = CInt(Split(pathSplit(1), "_")(1)) - 1
            Dim shader() As String = Split(gbxmodel1.shaders(gbxmodel1.geometries(geometryIndex).parts(partIndex).shaderIndex).path, "\")
            Dim shaderName As String = shader(shader.GetUpperBound(0))
			selectedGeometryText.Text = selectedGeometryText.Text & " (" & shaderName & ")"
            flipFace.Enabled = True
            flipNormal.Enabled = True
            flipTri.Enabled = True
            uvFix.Enabled = True
            applybtn1.Enabled = True
			' Reset to Unchecked first: Checked reads True for an Indeterminate box, so assigning
			' True afterwards would leave it Indeterminate instead of showing a definite state.
			flipFace.CheckState = CheckState.Unchecked
			flipTri.CheckState = CheckState.Unchecked
			flipNormal.CheckState = CheckState.Unchecked
			uvFix.CheckState = CheckState.Unchecked
			flipFace.Checked = gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.reverseIndex
			flipTri.Checked = gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.SwapFirstTri
			flipNormal.Checked = gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.flipNormal
			uvFix.Checked = gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.uvFix
		ElseIf pathSplit.Length = 1 Then
            geometryIndex = CInt(Split(pathSplit(0), "_")(1)) - 1
            flipFace.Enabled = True
            flipNormal.Enabled = True
            flipTri.Enabled = True
            uvFix.Enabled = True
            applybtn1.Enabled = True
            flipFace.CheckState = CheckState.Indeterminate
            flipTri.CheckState = CheckState.Indeterminate
            flipNormal.CheckState = CheckState.Indeterminate
			uvFix.CheckState = CheckState.Indeterminate
		Else
            applybtn1.Enabled = False
            flipFace.Enabled = False
            flipNormal.Enabled = False
            flipTri.Enabled = False
			uvFix.Enabled = False
			flipFace.Checked = False
			flipNormal.Checked = False
			flipTri.Checked = False
			uvFix.Checked = False
		End If
	End Sub
	
	Private Sub applybtn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles applybtn1.Click
		Dim geometryIndex, partIndex As Integer
		
        selectedGeometryText.Text = geometryTree.SelectedNode.FullPath
        Dim pathSplit() As String = Split(geometryTree.SelectedNode.FullPath.ToString, "\")
		
		' Same path parsing as the tree selection: segment 0 gives the geometry, segment 1 (if
		' present) gives the part.
		geometryIndex = CInt(Split(pathSplit(0), "_")(1)) - 1
		If pathSplit.Length = 2 Then
            partIndex = CInt(Split(pathSplit(1), "_")(1)) - 1
            gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.reverseIndex = flipFace.Checked
            gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.SwapFirstTri = flipTri.Checked
            gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.flipNormal = flipNormal.Checked
            gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.uvFix = uvFix.Checked
        Else
            ' The warning is shown once, before the loop, and only when more than one part will
            ' change.
            If gbxmodel1.geometries(geometryIndex).partCount > 1 Then
                MsgBox("Options were applied to multiple parts!", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            End If
            For partIndex = 0 To gbxmodel1.geometries(geometryIndex).partCount - 1
                If flipFace.CheckState <> CheckState.Indeterminate Then
                    gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.reverseIndex = flipFace.Checked
                End If
                If flipTri.CheckState <> CheckState.Indeterminate Then
                    gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.SwapFirstTri = flipTri.Checked
                End If
                If flipNormal.CheckState <> CheckState.Indeterminate Then
                    gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.flipNormal = flipNormal.Checked
                End If
                If uvFix.CheckState <> CheckState.Indeterminate Then
                    gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.uvFix = uvFix.Checked
                End If
            Next
        End If
	End Sub

    Private Sub flipTri_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles flipTri.MouseClick
		' MouseClick fires after the check state has changed, so this warns only when the box is
		' being turned on.
		If flipTri.Checked = True Then
			MsgBox("WARNING! This option might cause one or more missing triangles in your model.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
		End If
	End Sub
	
	Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
		aboutBox.Show()
	End Sub
End Class
