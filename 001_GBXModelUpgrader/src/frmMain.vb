' Converts a GBXModel tag into a render_model tag from a Windows form. readModel parses the source
' file into gbxmodel1 and modelStrips, fills the marker, node and material lists and the geometry
' tree, and works out one set of position and texture bounds over all vertices. Between loading
' and writing, the user can change a shader path and set per-part options through the tree and
' check boxes; these are kept in each part's postOptions. Choosing a destination enables the
' upgrade button, and upgradeModel then builds the output in the growable outBytes buffer through
' reserve and the write helpers, applying the options only to what it writes. The form-level
' counts and bounds change only after a successful read, and upgradeModel uses them for its loops
' and header counts.
Option Strict Off
Option Explicit On
Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies of the loaded model's block counts, set at the end of a successful readModel;
    ''' upgradeModel takes its loop limits and written counts from these fields, not from gbxmodel1.
    ''' </summary>
    Dim markerCount As Integer
	Dim nodeCount As Integer
	Dim regionCount As Integer
	Dim geometryCount As Integer
	Dim shaderCount As Integer
	
	''' <summary>
	''' Bounds over every vertex of every part of the loaded model, recomputed by readModel;
	''' upgradeModel writes these same ten values into every section it emits, so no section gets
	''' bounds of its own.
	''' </summary>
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
	
	''' <summary>
	''' Command1 is enabled only once Button1_Click has set a destination, so an upgrade always has
	''' a target path.
	''' </summary>
	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		upgradeModel()
	End Sub
	
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		loadModel()
	End Sub
	
	''' <summary>
	''' Picks the output file and enables the upgrade; cancelling leaves the previous target and
	''' button state as they were.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim renPath As String
        With CommonDialog1Save
            .Title = "Select upgraded tag destination"
            .Filter = "Render_Model Tag (*.render_model)|*.render_model"
            .RestoreDirectory = False
            .DefaultExt = ".render_model"
            ' gbxmodel1.name is the source file name without its extension, so the default output
            ' name matches the loaded tag.
            .FileName = gbxmodel1.name & ".render_model"
            ' The output dialog starts in the tags folder of the kit path in the settings, whereas
            ' loadModel starts in the other kit path.
            .InitialDirectory = My.Settings.DefaultH2EKPath & "\tags\"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            If Len(.FileName) = 0 Then Exit Sub
            renPath = .FileName
        End With
		targetPath.Text = renPath
		Command1.Enabled = True
		StatusStripLabel1.Text = "Click the upgrade button to upgrade your model."
	End Sub
	
	Private Sub PreferencesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem1.Click
		Form1.Show()
	End Sub
	
	''' <summary>
	''' Shows the selected shader's full path and, as its name, the last backslash-separated
	''' segment; for example "levels\test\wall" gives "wall".
	''' </summary>
	Private Sub materialList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles materialList.SelectedIndexChanged
		Dim shaderName() As String
		materialList.Update()
		Button3.Enabled = True
		If materialList.SelectedIndex >= 0 Then
			shaderPathText.Text = gbxmodel1.shaders(materialList.SelectedIndex).path
			shaderName = Split(gbxmodel1.shaders(materialList.SelectedIndex).path, "\")
			shaderNameText.Text = shaderName(shaderName.GetUpperBound(0))
		End If
	End Sub
	
	Private Sub shaderPathText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shaderPathText.TextChanged
		
	End Sub
	
	''' <summary>
	''' Stores the edited path into the selected shader, then rebuilds the list in the same numbered
	''' "n) path" form that readModel uses, which clears the selection.
	''' </summary>
	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		Dim c As Integer
		gbxmodel1.shaders(materialList.SelectedIndex).path = shaderPathText.Text
		
		materialList.Items.Clear()
		' The button stays disabled until a new selection re-enables it.
		Button3.Enabled = False
		For c = 0 To gbxmodel1.shaderCount - 1
			materialList.Items.Add(CStr(c + 1) & ") " & gbxmodel1.shaders(c).path)
		Next 
	End Sub
	
	''' <summary>
	''' Lets the user browse for a shader and turns the chosen file into a tag path relative to the
	''' tags folder, without extension; it only fills the text boxes, and nothing is stored until
	''' Button3 is clicked.
	''' </summary>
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
		' The prefix is removed only if the file lies under the configured tags folder; for
		' example "<kit>\tags\levels\wall.shader" becomes "levels\wall" after this step and the
		' next.
		shaderPath = shaderPath.Replace(My.Settings.DefaultH2EKPath & "\tags\", "")
		shaderPath = shaderPath.Replace(".shader", "")
		shaderPathText.Text = shaderPath
		shaderName = Split(shaderPath, "\")
		shaderNameText.Text = shaderName(shaderName.GetUpperBound(0))
	End Sub
	
	''' <summary>
	''' The option boxes and apply button stay disabled until a tree node is selected.
	''' </summary>
	Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
	''' The depth of the selected node's path decides the mode: "geometry_3\part_2" is one part
	''' (geometry 2, part 1, zero-based), while "geometry_3" alone is a whole geometry.
	''' </summary>
	Private Sub geometryTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles geometryTree.AfterSelect
		Dim geometryIndex, partIndex As Integer
		
        selectedGeometryText.Text = geometryTree.SelectedNode.FullPath
        Dim pathSplit() As String = Split(geometryTree.SelectedNode.FullPath.ToString, "\")
		
		If pathSplit.Length = 2 Then
            ' The number after the first underscore is 1-based, as readModel writes the node
            ' texts, so one is subtracted.
            geometryIndex = CInt(Split(pathSplit(0), "_")(1)) - 1
            partIndex = CInt(Split(pathSplit(1), "_")(1)) - 1
            ' The part's shaderIndex selects the shader whose last path segment is shown after the
            ' selection.
            Dim shader() As String = Split(gbxmodel1.shaders(gbxmodel1.geometries(geometryIndex).parts(partIndex).shaderIndex).path, "\")
            Dim shaderName As String = shader(shader.GetUpperBound(0))
			selectedGeometryText.Text = selectedGeometryText.Text & " (" & shaderName & ")"
            flipFace.Enabled = True
            flipNormal.Enabled = True
            flipTri.Enabled = True
            uvFix.Enabled = True
            applybtn1.Enabled = True
			' Each box is set to Unchecked first because an Indeterminate box already reads as
			' Checked, so assigning True alone would leave it Indeterminate.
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
	
	''' <summary>
	''' Writes the option boxes back into postOptions, either for the one selected part or for every
	''' part of the selected geometry; it needs a node to be selected.
	''' </summary>
	Private Sub applybtn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles applybtn1.Click
		Dim geometryIndex, partIndex As Integer
		
        selectedGeometryText.Text = geometryTree.SelectedNode.FullPath
        Dim pathSplit() As String = Split(geometryTree.SelectedNode.FullPath.ToString, "\")
		
		' The geometry number is parsed the same way as in geometryTree_AfterSelect, from the
		' first path segment.
		geometryIndex = CInt(Split(pathSplit(0), "_")(1)) - 1
		If pathSplit.Length = 2 Then
            partIndex = CInt(Split(pathSplit(1), "_")(1)) - 1
            gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.reverseIndex = flipFace.Checked
            gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.SwapFirstTri = flipTri.Checked
            gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.flipNormal = flipNormal.Checked
            gbxmodel1.geometries(geometryIndex).parts(partIndex).postOptions.uvFix = uvFix.Checked
        Else
            ' The warning only informs; the options are still applied to all parts.
            If gbxmodel1.geometries(geometryIndex).partCount > 1 Then
                MsgBox("Options were applied to multiple parts!", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            End If
            For partIndex = 0 To gbxmodel1.geometries(geometryIndex).partCount - 1
                ' CheckState is tested rather than Checked, because an Indeterminate box reads as
                ' Checked and would otherwise set the option on every part.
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

    ''' <summary>
    ''' Warns whenever the swap option is checked at the time of the click.
    ''' </summary>
    Private Sub flipTri_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles flipTri.MouseClick
		If flipTri.Checked = True Then
			MsgBox("WARNING! This option might cause one or more missing triangles in your model.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
		End If
	End Sub
	
	Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
		aboutBox.Show()
	End Sub

	''' <summary>
	''' Strip indices for each geometry part, parallel to gbxmodel1.geometries by index and filled
	''' by readModel.
	''' </summary>
	Dim modelStrips As triStrip
	''' <summary>
	''' Output buffer and the count of bytes used in it; the buffer's length is its capacity and is
	''' usually larger than outLength until upgradeModel trims it.
	''' </summary>
	Dim outBytes() As Byte
	Dim outLength As Integer

	''' <summary>
	''' Asks for a .gbxmodel tag, starting in the Custom Edition kit's tags folder, and reads it.
	''' </summary>
	Public Sub loadModel()
		Dim modelPath As String
		With CommonDialog1Open
			.Title = "Select GBXModel tag"
			.Filter = "GBXModel Tag (*.gbxmodel)|*.gbxmodel"
			.FileName = ""
			.RestoreDirectory = False
			.InitialDirectory = My.Settings.DefaultHEKPath & "\tags\"
			.ShowDialog()
			' Cancelling the dialog leaves the model that is already loaded.
			If Len(.FileName) = 0 Then Exit Sub
			modelPath = .FileName
		End With
		readModel(modelPath)
	End Sub

	' GetIntS reads unsigned, so an index of -1 comes back as 65535.
	Private Function readShort(ByVal offset As Double) As Integer
		readShort = GetIntS(offset)
		' Values above 32767 are shifted down by 65536, so 65535 becomes -1 and 32768 becomes
		' -32768, which gives the signed range -32768 to 32767.
		If readShort > 32767 Then readShort = readShort - 65536
	End Function

	''' <summary>
	''' Reads consecutive floats 4 bytes apart starting at offset.
	''' </summary>
	Private Function readVector3(ByVal offset As Double) As vector3d
		readVector3.x = GetSingleS(offset)
		readVector3.y = GetSingleS(offset + 4)
		readVector3.z = GetSingleS(offset + 8)
	End Function

	Private Function readVector4(ByVal offset As Double) As vector4d
		readVector4.i = GetSingleS(offset)
		readVector4.j = GetSingleS(offset + 4)
		readVector4.k = GetSingleS(offset + 8)
		readVector4.w = GetSingleS(offset + 12)
	End Function

	''' <summary>
	''' Reads a GBXModel tag into gbxmodel1 and fills the lists and the tree. A file that is not such
	''' a tag is refused with a message, and the model already loaded stays.
	''' </summary>
	''' <remarks>
	''' Source layout, big-endian; a block list is a count and two unused longs (12 bytes):
	'''   0    header, 64 bytes, the class "mod2" at 36
	'''   64   main block: markers, nodes, regions, geometries, shaders (five block lists)
	'''   124  the lists' elements, in field order: each list's elements first, then, element by
	'''        element, their own lists and strings.
	'''   marker        44: name (32), instances (list)
	'''   instance      32: node index, permutation index (shorts), rotation (4 floats), translation (3 floats)
	'''   node          72: name (32), next sibling, first child, parent (shorts), 2 unused,
	'''                     distance from parent (float), rotation (4 floats), translation (3 floats)
	'''   region        44: name (32), permutations (list)
	'''   permutation   56: name (32), super low, low, medium, high, super high (shorts), 2 unused, markers (list)
	'''   perm. marker  64: name (32), node index, permutation index (shorts), rotation (4 floats), translation (3 floats)
	'''   geometry      12: parts (list)
	'''   part          40: shader index (short), 2 unused, centroid (3 floats), uncompressed vertices (list),
	'''                     triangle strip indices (list); its vertices come before its strip indices
	'''   vertex        68: position, normal, binormal, tangent (3 floats each), texture coordinate (2 floats),
	'''                     node 0 and node 1 index (shorts), node 0 and node 1 weight (floats)
	'''   strip index    2: vertex index (short)
	'''   shader        20: tag reference (class "shdr", unused long, path length, tag id), permutation
	'''                     index (short), 2 unused; each shader's path follows, ended by a zero byte
	''' </remarks>
	Public Function readModel(ByVal modelPath As String) As Boolean
		' Everything is read into locals first, so a failure part-way leaves gbxmodel1,
		' modelStrips and the form's counts as they were.
		Dim model As gbxmodel
		Dim strips As triStrip
		Dim pos As Double
		Dim a, b, c As Integer

		' ByteArray is loaded before the check, since GetTag and the later reads take only an
		' offset.
		ByteArray = System.IO.File.ReadAllBytes(modelPath)
		' 124 bytes is the 64-byte header plus the 60-byte main block, the least a tag needs
		' before its counts can be read.
		If ByteArray.Length < 124 OrElse GetTag(36) <> "mod2" Then
			MsgBox("This file is not a GBXModel tag.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
			Return False
		End If
		Try
			model.name = System.IO.Path.GetFileNameWithoutExtension(modelPath)
			' Each block list is 12 bytes, so the five counts sit at 64, 76, 88, 100 and 112.
			model.markerCount = GetLongS(64)
			model.nodeCount = GetLongS(76)
			model.regionCount = GetLongS(88)
			model.geometryCount = GetLongS(100)
			model.shaderCount = GetLongS(112)
			pos = 124

			' A count of zero gives an empty array (upper bound -1), and the loop below does
			' nothing.
			ReDim model.markers(model.markerCount - 1)
			' The first pass reads every marker element so that pos reaches the instances, which
			' follow all the markers.
			For a = 0 To model.markerCount - 1
				model.markers(a).name = GetString(pos, 31)
				model.markers(a).markerInstanceCount = GetLongS(pos + 32)
				pos = pos + 44
			Next
			' Instances come grouped by marker in marker order, so pos simply runs on from one
			' marker's instances to the next.
			For a = 0 To model.markerCount - 1
				ReDim model.markers(a).markerInstances(model.markers(a).markerInstanceCount - 1)
				For b = 0 To model.markers(a).markerInstanceCount - 1
					With model.markers(a).markerInstances(b)
						.nodeIndex = readShort(pos)
						.permuationIndex = readShort(pos + 2)
						.rotation = readVector4(pos + 4)
						.translation = readVector3(pos + 20)
					End With
					pos = pos + 32
				Next
			Next

			ReDim model.nodes(model.nodeCount - 1)
			For a = 0 To model.nodeCount - 1
				With model.nodes(a)
					.name = GetString(pos, 31)
					' Node links are signed, so a stored 65535 reads back as -1.
					.nextSiblingNodeIndex = readShort(pos + 32)
					.firstChildNodeIndex = readShort(pos + 34)
					.parentNodeIndex = readShort(pos + 36)
					.distanceFromParent = GetSingleS(pos + 40)
					.rotation = readVector4(pos + 44)
					.translation = readVector3(pos + 60)
				End With
				pos = pos + 72
			Next

			ReDim model.regions(model.regionCount - 1)
			For a = 0 To model.regionCount - 1
				model.regions(a).name = GetString(pos, 31)
				model.regions(a).permuationCount = GetLongS(pos + 32)
				pos = pos + 44
			Next
			' For each region, all of its permutations come first, then each permutation's
			' markers, before the next region begins.
			For a = 0 To model.regionCount - 1
				ReDim model.regions(a).permutations(model.regions(a).permuationCount - 1)
				For b = 0 To model.regions(a).permuationCount - 1
					With model.regions(a).permutations(b)
						.name = GetString(pos, 31)
						.superLowIndex = readShort(pos + 32)
						.lowIndex = readShort(pos + 34)
						.mediumIndex = readShort(pos + 36)
						.highIndex = readShort(pos + 38)
						.superHigh = readShort(pos + 40)
						' The marker count follows two unused bytes at 42, which is why it is at
						' 44 rather than 42.
						.markerCount = GetLongS(pos + 44)
					End With
					pos = pos + 56
				Next
				For b = 0 To model.regions(a).permuationCount - 1
					ReDim model.regions(a).permutations(b).markers(model.regions(a).permutations(b).markerCount - 1)
					For c = 0 To model.regions(a).permutations(b).markerCount - 1
						With model.regions(a).permutations(b).markers(c)
							.name = GetString(pos, 31)
							.nodeIndex = readShort(pos + 32)
							.permuationIndex = readShort(pos + 34)
							.rotation = readVector4(pos + 36)
							.translation = readVector3(pos + 52)
						End With
						pos = pos + 64
					Next
				Next
			Next

			' strips is sized to match geometries, so modelStrips and gbxmodel1 share the same
			' geometry and part indices.
			ReDim model.geometries(model.geometryCount - 1)
			ReDim strips.geometries(model.geometryCount - 1)
			For a = 0 To model.geometryCount - 1
				' A geometry element is only its parts list, so its count is at the start and the
				' next element is 12 bytes on.
				model.geometries(a).partCount = GetLongS(pos)
				pos = pos + 12
			Next
			For a = 0 To model.geometryCount - 1
				ReDim model.geometries(a).parts(model.geometries(a).partCount - 1)
				ReDim strips.geometries(a).parts(model.geometries(a).partCount - 1)
				For b = 0 To model.geometries(a).partCount - 1
					With model.geometries(a).parts(b)
						.shaderIndex = readShort(pos)
						.centriod = readVector3(pos + 4)
						' The vertex list occupies 16 to 27 and the strip list 28 to 39; the strip
						' array is sized here from its count but filled after the part's vertices.
						.vertexCount = GetLongS(pos + 16)
					End With
					ReDim strips.geometries(a).parts(b).stripIndex(GetLongS(pos + 28) - 1)
					pos = pos + 40
				Next
				For b = 0 To model.geometries(a).partCount - 1
					ReDim model.geometries(a).parts(b).vertecies(model.geometries(a).parts(b).vertexCount - 1)
					For c = 0 To model.geometries(a).parts(b).vertexCount - 1
						With model.geometries(a).parts(b).vertecies(c)
							.position = readVector3(pos)
							.normal = readVector3(pos + 12)
							.binormal = readVector3(pos + 24)
							.tangent = readVector3(pos + 36)
							.textureCoord.x = GetSingleS(pos + 48)
							.textureCoord.y = GetSingleS(pos + 52)
							.node0index = readShort(pos + 56)
							.node1index = readShort(pos + 58)
							.node0weight = GetSingleS(pos + 60)
							.node1weight = GetSingleS(pos + 64)
						End With
						pos = pos + 68
					Next
					' The strip count is taken from the array sized earlier, so no separate count
					' field is needed.
					For c = 0 To strips.geometries(a).parts(b).stripIndex.Length - 1
						strips.geometries(a).parts(b).stripIndex(c) = readShort(pos)
						pos = pos + 2
					Next
					' A strip of n indices holds n - 2 triangles.
					model.geometries(a).parts(b).triangleCount = Math.Max(0, strips.geometries(a).parts(b).stripIndex.Length - 2)
					' The totals add up every part, so they cover the whole geometry once the loop
					' over its parts ends.
					model.geometries(a).totalVertexCount = model.geometries(a).totalVertexCount + model.geometries(a).parts(b).vertexCount
					model.geometries(a).totalTriangleCount = model.geometries(a).totalTriangleCount + model.geometries(a).parts(b).triangleCount
				Next
			Next

			ReDim model.shaders(model.shaderCount - 1)
			For a = 0 To model.shaderCount - 1
				' The path length is the third long of the tag reference, after the class and the
				' unused long.
				model.shaders(a).pathStringLenght = GetLongS(pos + 8)
				model.shaders(a).permuationIndex = readShort(pos + 16)
				pos = pos + 20
			Next
			For a = 0 To model.shaderCount - 1
				' The path text follows all shader elements, in shader order.
				model.shaders(a).path = GetString(pos, model.shaders(a).pathStringLenght)
				' One is added for the zero byte after each path; a path of 20 characters moves
				' pos on by 21.
				pos = pos + model.shaders(a).pathStringLenght + 1
			Next
		Catch ex As Exception
			MsgBox("This GBXModel tag could not be read: " & ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
			Return False
		End Try

		' The parsed model and strips replace the form's state only now that the whole file has
		' been read.
		gbxmodel1 = model
		modelStrips = strips
		markerCount = model.markerCount
		nodeCount = model.nodeCount
		regionCount = model.regionCount
		geometryCount = model.geometryCount
		shaderCount = model.shaderCount

		' The lists are rebuilt from scratch so that nothing from a previously loaded model
		' remains.
		markerList.Items.Clear()
		For a = 0 To markerCount - 1
			markerList.Items.Add(gbxmodel1.markers(a).name)
		Next
		nodeList.Items.Clear()
		For a = 0 To nodeCount - 1
			nodeList.Items.Add(gbxmodel1.nodes(a).name)
		Next
		materialList.Items.Clear()
		Button3.Enabled = False
		For a = 0 To shaderCount - 1
			materialList.Items.Add(CStr(a + 1) & ") " & gbxmodel1.shaders(a).path)
		Next
		' Each node's text carries its 1-based number after its first underscore.
		geometryTree.Nodes.Clear()
		For a = 0 To geometryCount - 1
			' The tree holds two levels, geometries with their parts as children, and
			' geometryTree_AfterSelect relies on that depth.
			Dim geometryNode As TreeNode = geometryTree.Nodes.Add("geometry_" & CStr(a + 1))
			For b = 0 To gbxmodel1.geometries(a).partCount - 1
				geometryNode.Nodes.Add("part_" & CStr(b + 1))
			Next
		Next

		' The bounds cover every vertex of every part.
		Dim first As Boolean = True
		' The bounds are reset so that a model with no vertices ends with all ten bounds at zero
		' instead of values from an earlier model.
		xMax = 0 : xMin = 0 : yMax = 0 : yMin = 0 : zMax = 0 : zMin = 0
		txMax = 0 : txMin = 0 : tyMax = 0 : tyMin = 0
		For a = 0 To geometryCount - 1
			For b = 0 To gbxmodel1.geometries(a).partCount - 1
				For Each vertex As ModelVertex In gbxmodel1.geometries(a).parts(b).vertecies
					' For the first vertex every test passes through first, so that vertex sets
					' all ten bounds before any comparison takes place.
					If first OrElse vertex.position.x > xMax Then xMax = vertex.position.x
					If first OrElse vertex.position.x < xMin Then xMin = vertex.position.x
					If first OrElse vertex.position.y > yMax Then yMax = vertex.position.y
					If first OrElse vertex.position.y < yMin Then yMin = vertex.position.y
					If first OrElse vertex.position.z > zMax Then zMax = vertex.position.z
					If first OrElse vertex.position.z < zMin Then zMin = vertex.position.z
					If first OrElse vertex.textureCoord.x > txMax Then txMax = vertex.textureCoord.x
					If first OrElse vertex.textureCoord.x < txMin Then txMin = vertex.textureCoord.x
					If first OrElse vertex.textureCoord.y > tyMax Then tyMax = vertex.textureCoord.y
					If first OrElse vertex.textureCoord.y < tyMin Then tyMin = vertex.textureCoord.y
					first = False
				Next
			Next
		Next

		sourcePath.Text = modelPath
		' A successful load enables the destination button, the step before the upgrade can run.
		Button1.Enabled = True
		StatusStripLabel1.Text = "Model loaded. Choose where to write the upgraded tag."
		Return True
	End Function

	' Makes room for size more bytes at the end of the target and returns where they start.
	Private Function reserve(ByVal size As Integer) As Double
		reserve = outLength
		outLength = outLength + size
		' Growth is to at least double the capacity: with 65536 bytes and outLength 65530,
		' reserving 68 needs 65598, so the buffer grows to 131072. New bytes are zero, and writes
		' only go into reserved ranges, so any field left unwritten stays zero.
		If outLength > outBytes.Length Then ReDim Preserve outBytes(Math.Max(outLength, outBytes.Length * 2) - 1)
	End Function

	Private Sub writeShort(ByVal value As Integer, ByVal offset As Double)
		' Masking to 16 bits is the inverse of readShort: -1 is written as 65535.
		SetInt(value And &HFFFF, outBytes, offset)
	End Sub

	Private Sub writeVector3(ByVal value As vector3d, ByVal offset As Double)
		SetSingle(value.x, outBytes, offset)
		SetSingle(value.y, outBytes, offset + 4)
		SetSingle(value.z, outBytes, offset + 8)
	End Sub

	Private Sub writeVector4(ByVal value As vector4d, ByVal offset As Double)
		SetSingle(value.i, outBytes, offset)
		SetSingle(value.j, outBytes, offset + 4)
		SetSingle(value.k, outBytes, offset + 8)
		SetSingle(value.w, outBytes, offset + 12)
	End Sub

	''' <summary>
	''' Writes the loaded model as a render_model tag to targetPath.Text, with each part's options
	''' applied to what is written; the loaded model itself is left as it is.
	''' </summary>
	''' <remarks>
	''' Target layout, little-endian; a block list is a count and an unused long (8 bytes):
	'''   0    header, 64 bytes, the class "mode" stored reversed, as "edom", at 36
	'''   64   main block: name (32), then nodes, marker groups, regions, sections, materials (five block lists)
	'''   136  the lists' elements, ordered as in the source: each list's elements first, then, element
	'''        by element, their own lists and strings.
	'''   node          72: as in the source
	'''   marker group  40: name (32), markers (list); one group per source marker
	'''   marker        32: as a source marker instance
	'''   region        40: name (32), permutations (list)
	'''   permutation   44: name (32), super low, low, medium, high, super high (shorts), 2 unused
	'''   section       48: bounds xMin, xMax, yMin, yMax, zMin, zMax, txMin, txMax, tyMin, tyMax (floats),
	'''                     parts (list); one section per source geometry
	'''   part          20: shader index (short), 2 unused, strip indices (list), vertices (list); its strip
	'''                     indices come before its vertices
	'''   strip index    2: vertex index (short)
	'''   vertex        68: as in the source
	'''   material      12: tag reference (class "shad" stored reversed, path length, tag id -1); each
	'''                     material's path follows, ended by a zero byte
	''' </remarks>
	Public Sub upgradeModel()
		Dim a, b, c As Integer
		Dim pos As Double
		' Nothing is written until a model has been read and a destination chosen.
		If gbxmodel1.geometries Is Nothing OrElse Len(targetPath.Text) = 0 Then Exit Sub

		' The buffer starts at 64 KiB, and reserve grows it as needed.
		ReDim outBytes(65535)
		outLength = 0
		' The header stays zero apart from the class written at 36.
		reserve(64)
		setString("edom", outBytes, 36)
		' The main block is 72 bytes: the 32-byte name and five 8-byte block lists, whose counts
		' land at 32, 40, 48, 56 and 64.
		pos = reserve(72)
		' The name is cut to 31 characters to fit the 32-byte name field.
		setString(Microsoft.VisualBasic.Left(gbxmodel1.name, 31), outBytes, pos)
		SetLong(nodeCount, outBytes, pos + 32)
		SetLong(markerCount, outBytes, pos + 40)
		SetLong(regionCount, outBytes, pos + 48)
		SetLong(geometryCount, outBytes, pos + 56)
		SetLong(shaderCount, outBytes, pos + 64)

		For a = 0 To nodeCount - 1
			pos = reserve(72)
			With gbxmodel1.nodes(a)
				setString(.name, outBytes, pos)
				writeShort(.nextSiblingNodeIndex, pos + 32)
				writeShort(.firstChildNodeIndex, pos + 34)
				writeShort(.parentNodeIndex, pos + 36)
				SetSingle(.distanceFromParent, outBytes, pos + 40)
				writeVector4(.rotation, pos + 44)
				writeVector3(.translation, pos + 60)
			End With
		Next

		' One marker group is written for each source marker, with the group's marker count equal
		' to that marker's instance count.
		For a = 0 To markerCount - 1
			pos = reserve(40)
			setString(gbxmodel1.markers(a).name, outBytes, pos)
			SetLong(gbxmodel1.markers(a).markerInstanceCount, outBytes, pos + 32)
		Next
		For a = 0 To markerCount - 1
			For b = 0 To gbxmodel1.markers(a).markerInstanceCount - 1
				pos = reserve(32)
				With gbxmodel1.markers(a).markerInstances(b)
					writeShort(.nodeIndex, pos)
					writeShort(.permuationIndex, pos + 2)
					writeVector4(.rotation, pos + 4)
					writeVector3(.translation, pos + 20)
				End With
			Next
		Next

		For a = 0 To regionCount - 1
			pos = reserve(40)
			setString(gbxmodel1.regions(a).name, outBytes, pos)
			SetLong(gbxmodel1.regions(a).permuationCount, outBytes, pos + 32)
		Next
		' Permutations are written without their marker lists, so each one is 44 bytes here
		' against 56 in the source.
		For a = 0 To regionCount - 1
			For b = 0 To gbxmodel1.regions(a).permuationCount - 1
				pos = reserve(44)
				With gbxmodel1.regions(a).permutations(b)
					setString(.name, outBytes, pos)
					writeShort(.superLowIndex, pos + 32)
					writeShort(.lowIndex, pos + 34)
					writeShort(.mediumIndex, pos + 36)
					writeShort(.highIndex, pos + 38)
					writeShort(.superHigh, pos + 40)
				End With
			Next
		Next

		' The maximum is kept at least 1 so that a model with no geometries still gives the bar a
		' valid range.
		ProgressBar1.Maximum = Math.Max(1, geometryCount)
		ProgressBar1.Value = 0
		' Every section header is written before any part, and each gets the same model-wide
		' bounds, with its part count at 40.
		For a = 0 To geometryCount - 1
			pos = reserve(48)
			SetSingle(xMin, outBytes, pos)
			SetSingle(xMax, outBytes, pos + 4)
			SetSingle(yMin, outBytes, pos + 8)
			SetSingle(yMax, outBytes, pos + 12)
			SetSingle(zMin, outBytes, pos + 16)
			SetSingle(zMax, outBytes, pos + 20)
			SetSingle(txMin, outBytes, pos + 24)
			SetSingle(txMax, outBytes, pos + 28)
			SetSingle(tyMin, outBytes, pos + 32)
			SetSingle(tyMax, outBytes, pos + 36)
			SetLong(gbxmodel1.geometries(a).partCount, outBytes, pos + 40)
		Next
		For a = 0 To geometryCount - 1
			StatusStripLabel1.Text = "Upgrading geometry " & CStr(a + 1) & " of " & CStr(geometryCount) & "..."
			' For one section, every part header comes first; the part's strip list count is at 4
			' and its vertex list count at 12.
			For b = 0 To gbxmodel1.geometries(a).partCount - 1
				pos = reserve(20)
				writeShort(gbxmodel1.geometries(a).parts(b).shaderIndex, pos)
				SetLong(modelStrips.geometries(a).parts(b).stripIndex.Length, outBytes, pos + 4)
				SetLong(gbxmodel1.geometries(a).parts(b).vertexCount, outBytes, pos + 12)
			Next
			For b = 0 To gbxmodel1.geometries(a).partCount - 1
				Dim options As postProcessOption = gbxmodel1.geometries(a).parts(b).postOptions
				' The indices are cloned so that reversing or swapping changes only what is
				' written, not modelStrips, and a second upgrade starts from the same data.
				Dim indices() As Integer = CType(modelStrips.geometries(a).parts(b).stripIndex.Clone(), Integer())
				' Reversing runs first: 0,1,2,3 becomes 3,2,1,0.
				If options.reverseIndex Then Array.Reverse(indices)
				' Swapping the first and third entries turns 0,1,2,3 into 2,1,0,3; strips shorter
				' than three are left alone.
				If options.SwapFirstTri AndAlso indices.Length >= 3 Then
					Dim firstIndex As Integer = indices(0)
					indices(0) = indices(2)
					indices(2) = firstIndex
				End If
				For c = 0 To indices.Length - 1
					' Each index gets its own 2-byte slot, so the indices follow one another
					' straight after the part headers and any earlier part's data.
					writeShort(indices(c), reserve(2))
				Next
				For c = 0 To gbxmodel1.geometries(a).parts(b).vertexCount - 1
					Dim vertex As ModelVertex = gbxmodel1.geometries(a).parts(b).vertecies(c)
					If options.flipNormal Then
						' Each component of the normal is negated to point it the other way;
						' binormal and tangent are written unchanged.
						vertex.normal.x = -vertex.normal.x
						vertex.normal.y = -vertex.normal.y
						vertex.normal.z = -vertex.normal.z
					End If
					' The newer edition counts V from the other edge of the texture.
					If options.uvFix Then vertex.textureCoord.y = 1 - vertex.textureCoord.y
					pos = reserve(68)
					writeVector3(vertex.position, pos)
					writeVector3(vertex.normal, pos + 12)
					writeVector3(vertex.binormal, pos + 24)
					writeVector3(vertex.tangent, pos + 36)
					SetSingle(vertex.textureCoord.x, outBytes, pos + 48)
					SetSingle(vertex.textureCoord.y, outBytes, pos + 52)
					writeShort(vertex.node0index, pos + 56)
					writeShort(vertex.node1index, pos + 58)
					SetSingle(vertex.node0weight, outBytes, pos + 60)
					SetSingle(vertex.node1weight, outBytes, pos + 64)
				Next
			Next
			' The bar advances once per finished section.
			ProgressBar1.Value = a + 1
		Next

		' The materials are 12 bytes each: the reversed class, the path length at 4 and a tag id
		' of -1 at 8.
		For a = 0 To shaderCount - 1
			pos = reserve(12)
			setString("dahs", outBytes, pos)
			SetLong(Len(gbxmodel1.shaders(a).path), outBytes, pos + 4)
			SetLong(-1, outBytes, pos + 8)
		Next
		For a = 0 To shaderCount - 1
			' Each path takes its length plus one byte, and that last byte stays zero from the
			' buffer's zero-fill, ending the string.
			setString(gbxmodel1.shaders(a).path, outBytes, reserve(Len(gbxmodel1.shaders(a).path) + 1))
		Next

		' The buffer is trimmed to the bytes actually used before it is written out.
		ReDim Preserve outBytes(outLength - 1)
		' An existing file at the target path is overwritten.
		System.IO.File.WriteAllBytes(targetPath.Text, outBytes)
		StatusStripLabel1.Text = "Upgrade complete."
		MsgBox("The render_model tag was written to " & targetPath.Text & ".", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
	End Sub
End Class
