<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets its own temporary folder holding a freshly written test model and its own shown
''' frmMain, and Dispose closes the window and deletes the folder. The assembly attribute makes the
''' tests run one at a time because they share module-level state such as gbxmodel1, ByteArray and
''' WindowHelper.Closed.
''' </summary>
Public Class FrmMainTests
	Implements IDisposable

	''' <summary>
	''' The "N" format gives 32 hex digits with no hyphens, so every test instance writes into a
	''' folder no other instance uses.
	''' </summary>
	Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "gbx-" & Guid.NewGuid().ToString("N"))
	Private ReadOnly window As New frmMain
	Private ReadOnly source As String
	Private ReadOnly target As String

	Public Sub New()
		Directory.CreateDirectory(folder)
		source = Path.Combine(folder, "model.gbxmodel")
		target = Path.Combine(folder, "model.render_model")
		WriteTestModel(source)
		window.Show()
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		window.Close()
		' The recursive delete also removes the render_model that Upgrade wrote and any extra file
		' a test created.
		Directory.Delete(folder, True)
	End Sub

	''' <summary>
	''' Sets the target path and enables Command1 directly, skipping Button1's save dialog, which
	''' Closing would cancel. Closing dismisses any message box the upgrade shows, and the result is
	''' read back from the written file.
	''' </summary>
	Private Function Upgrade() As RenderModelFile
		' What Button1's save dialog sets.
		window.targetPath.Text = target
		window.Command1.Enabled = True
		WindowHelper.Closing(Sub() window.Command1.PerformClick())
		Return ReadRenderModel(target)
	End Function

	Private Sub SelectAndApply(ByVal nodePath As String, ByVal setOptions As Action)
		' Searches only the top level and one level below it (geometries, then their parts).
		' FullPath joins texts with the tree's separator, so a part is found as
		' "geometry_1\part_2". First throws if no node matches.
		Dim node As TreeNode = window.geometryTree.Nodes.Cast(Of TreeNode)().Concat(window.geometryTree.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)())).First(Function(n) n.FullPath = nodePath)
		window.geometryTree.SelectedNode = node
		' nodePath is the failure message, so a failing assertion names the node whose Apply was
		' off.
		Assert.True(window.applybtn1.Enabled, nodePath)
		setOptions()
		WindowHelper.Closing(Sub() window.applybtn1.PerformClick())
	End Sub

	<Fact>
	Public Sub LoadingFillsTheListsTheTreeAndTheModel()
		Assert.True(window.readModel(source))

		Assert.Equal({"hand", "head"}, window.markerList.Items.Cast(Of String)())
		Assert.Equal({"root", "arm", "leg"}, window.nodeList.Items.Cast(Of String)())
		' Each entry is the 1-based shader number before the shader path.
		Assert.Equal({"1) shaders\metal", "2) shaders\glass"}, window.materialList.Items.Cast(Of String)())
		Assert.Equal({"geometry_1", "geometry_2"}, window.geometryTree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
		Assert.Equal(2, window.geometryTree.Nodes(0).Nodes.Count)
		Assert.Equal(source, window.sourcePath.Text)
		Assert.True(window.Button1.Enabled)

		Assert.Equal(2, gbxmodel1.markers(0).markerInstanceCount)
		Assert.Equal(6.0F, gbxmodel1.markers(0).markerInstances(1).translation.x)
		Assert.Equal(-1, gbxmodel1.nodes(0).parentNodeIndex)
		Assert.Equal("gun", gbxmodel1.regions(0).permutations(0).markers(0).name)
		Assert.Equal(1, gbxmodel1.regions(0).permutations(1).highIndex)
		Assert.Equal(1, gbxmodel1.geometries(0).parts(1).shaderIndex)
		' Geometry 1, part 0 has seed 10, so its second vertex has seed 11 and position x 11.
		Assert.Equal(TestVertex(11)(0), gbxmodel1.geometries(1).parts(0).vertecies(1).position.x)
		' Field 15 of TestVertex is -1, and it is read into node1index.
		Assert.Equal(-1, gbxmodel1.geometries(1).parts(0).vertecies(1).node1index)

		' Selecting a part shows its shader; selecting a material shows its path.
		window.geometryTree.SelectedNode = window.geometryTree.Nodes(0).Nodes(1)
		Assert.Equal("geometry_1\part_2 (glass)", window.selectedGeometryText.Text)
		window.materialList.SelectedIndex = 0
		Assert.Equal("metal", window.shaderNameText.Text)
		' A zero-terminated string reads whole.
		ByteArray = {97, 98, 99, 0}
		' LoadString reads ByteArray from the given offset and stops at the zero byte.
		Assert.Equal("abc", LoadString(0))
	End Sub

	<Fact>
	Public Sub UpgradeWritesTheSameModelAsARenderModel()
		window.readModel(source)
		' Cancelling the save dialog picks no target.
		WindowHelper.Closing(Sub() window.Button1.PerformClick())
		Assert.Equal("", window.targetPath.Text)
		Assert.False(window.Command1.Enabled)
		Dim m As RenderModelFile = Upgrade()

		Assert.Equal("edom", m.TagClass)
		Assert.Equal("model", m.Name)
		' Each node line is its name, four shorts and eight floats. For root these are -1 1 -1 0,
		' then 1.5, rotation 0 0 0 1 and translation 0 0 2, as WriteTestModel stored them.
		Assert.Equal({"root -1 1 -1 0 1.5 0 0 0 1 0 0 2", "arm 2 -1 0 0 1.5 0 0 0 1 0 0 2", "leg -1 -1 0 0 1.5 0 0 0 1 0 0 2"}, m.Nodes)
		Assert.Equal({"hand", "head"}, m.MarkerGroups)
		' The instances of both groups follow one after another: hand's two, then head's one. Each
		' has two shorts, then rotation 0 0 0 1 and translation (x, 0, 0).
		Assert.Equal({"1 0 0 0 0 1 5 0 0", "2 1 0 0 0 1 6 0 0", "0 0 0 0 0 1 7 0 0"}, m.Markers)
		Assert.Equal({"body"}, m.Regions)
		Assert.Equal({"base 0 0 0 0 0 0", "damaged 1 1 1 1 1 0"}, m.Permutations)
		' One "shader 0" line per part, in order geometry 0 part 0, geometry 0 part 1, geometry 1
		' part 0, which matches PartShaders {0, 1} and {1}.
		Assert.Equal({"0 0", "1 0", "1 0"}, m.Parts)
		Assert.Equal(PartStrips.SelectMany(Function(g) g), m.Strips)
		' For i = 0 and 1 this selects geometry 0, parts 0 and 1. For i = 2 it selects geometry 1,
		' part 0.
		Assert.Equal(Enumerable.Range(0, 3).Select(Function(i) PartVertices(If(i < 2, 0, 1), If(i < 2, i, 0))), m.Vertices)
		' Bounds over every vertex: x from 0 to 12, y from 1 to 13, z from 2 to 14, u from 0 to 1.2, v 0.25.
		Assert.Equal("0 12 1 13 2 14 0 1.2 0.25 0.25", m.Sections(1))
		' The reader adds every shader's 4-character class entry first and the paths after them.
		Assert.Equal({"dahs", "dahs", "shaders\metal", "shaders\glass"}, m.Materials)
		Assert.Equal("Upgrade complete.", window.StatusStripLabel1.Text)
	End Sub

	<Fact>
	Public Sub AnEditedShaderPathReachesTheFile()
		window.readModel(source)
		window.materialList.SelectedIndex = 1
		window.shaderPathText.Text = "shaders\crystal"
		window.Button3.PerformClick()

		Assert.Equal("2) shaders\crystal", window.materialList.Items(1))
		' The rebuilt list has nothing selected, so Apply is off until a material is picked again.
		Assert.False(window.Button3.Enabled)
		Assert.Equal({"dahs", "dahs", "shaders\metal", "shaders\crystal"}, Upgrade().Materials)
	End Sub

	<Fact>
	Public Sub EachOptionChangesOnlyWhatItShould()
		window.readModel(source)
		' Cleared so that the Contains check only sees messages raised in this test.
		WindowHelper.Closed.Clear()
		' Selecting a whole geometry applies the option to all of its parts, and that shows the
		' multiple-parts message.
		SelectAndApply("geometry_1", Sub() window.uvFix.Checked = True)
		Assert.Contains(WindowHelper.Closed, Function(t) t.Contains("Options were applied to multiple parts!"))
		SelectAndApply("geometry_1\part_2", Sub()
												window.flipFace.Checked = True
												window.flipNormal.Checked = True
											End Sub)
		SelectAndApply("geometry_1\part_1", Sub() window.flipTri.Checked = True)
		Dim m As RenderModelFile = Upgrade()

		' flipTri on part_1 swaps the first and third indices: {0,1,2,3} becomes {2,1,0,3}.
		' flipFace on part_2 reverses {2,1,0} to {0,1,2}. Geometry 2 was not touched.
		Assert.Equal({2, 1, 0, 3}, m.Strips(0))
		Assert.Equal({0, 1, 2}, m.Strips(1))
		Assert.Equal(PartStrips(1)(0), m.Strips(2))
		Dim turned() As Single = TestVertex(0)
		' uvFix changed v at index 13 from 0.25 to 0.75, which is 1 - 0.25, on every part of
		' geometry_1.
		turned(13) = 0.75F
		Assert.Equal(turned, m.Vertices(0)(0))
		Dim flipped() As Single = TestVertex(4)
		' Seed 4 is the first vertex of geometry 0, part 1. flipNormal negated its normal z at
		' index 5, from 1 to -1.
		flipped(5) = -1
		flipped(13) = 0.75F
		Assert.Equal(flipped, m.Vertices(1)(0))
		Assert.Equal(PartVertices(1, 0), m.Vertices(2))
		' The loaded model keeps its own values; only what is written changes.
		Assert.Equal(1.0F, gbxmodel1.geometries(0).parts(1).vertecies(0).normal.z)
	End Sub

	<Fact>
	Public Sub AFileOfAnotherClassIsRefusedAndTheModelStays()
		window.readModel(source)
		Dim other As String = Path.Combine(folder, "other.gbxmodel")
		' The same layout is written with "bitm" in the class field instead of "mod2".
		WriteTestModel(other, "bitm")
		Dim result As Boolean = True
		WindowHelper.Closing(Sub() result = window.readModel(other))

		Assert.False(result)
		Assert.Equal(source, window.sourcePath.Text)
		Assert.Equal(2, gbxmodel1.geometryCount)
		' A file of 100 zero bytes is refused as well.
		File.WriteAllBytes(other, New Byte(99) {})
		WindowHelper.Closing(Sub() result = window.readModel(other))
		Assert.False(result)
	End Sub
End Class
