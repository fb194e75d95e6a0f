''' <summary>
''' The two-geometry model the tests load, written in the layout readModel reads (big-endian), and
''' a reader for the render_model tag upgradeModel writes (little-endian).
''' </summary>
Public Module ModelFiles

	' A vertex as 18 numbers: position, normal, binormal, tangent (3 each), texture coordinate (2),
	' node 0 and node 1 index, node 0 and node 1 weight.
	Public Function TestVertex(ByVal seed As Single) As Single()
		' Example: TestVertex(4) is position 4,5,6; normal 0,0,1; binormal 1,0,0; tangent 0,1,0;
		' texture 0.4,0.25; node indices 1 and -1; weights 0.75 and 0.25.
		Return New Single() {seed, seed + 1, seed + 2, 0, 0, 1, 1, 0, 0, 0, 1, 0, seed / 10, 0.25F, 1, -1, 0.75F, 0.25F}
	End Function

	' Geometry, part: shader index, vertices, strip indices.
	Public ReadOnly PartShaders As Integer()() = {New Integer() {0, 1}, New Integer() {1}}
	''' <summary>
	''' Indexed by geometry and then by part. The strip lengths are 4 and 3 for geometry 0 and 4 for
	''' geometry 1.
	''' </summary>
	Public ReadOnly PartStrips As Integer()()() = {New Integer()() {New Integer() {0, 1, 2, 3}, New Integer() {2, 1, 0}}, New Integer()() {New Integer() {1, 0, 2, 1}}}

	Public Function PartVertices(ByVal geometry As Integer, ByVal part As Integer) As Single()()
		' Geometry 1, part 0 gets seed 10 and geometry 0, part 1 gets seed 4. Each part's three
		' vertices use seed, seed+1 and seed+2, so positions never repeat between parts.
		Dim seed As Single = 10 * geometry + 4 * part
		Return New Single()() {TestVertex(seed), TestVertex(seed + 1), TestVertex(seed + 2)}
	End Function

	Private Class BigEndianWriter
		Public ReadOnly Bytes As New List(Of Byte)
		Public Sub Put(ByVal value As Long, ByVal size As Integer)
			For i As Integer = size - 1 To 0 Step -1
				' The most significant byte comes first. Only the low size bytes are kept, so
				' Put(-1, 2) writes FF FF.
				Bytes.Add(CByte((value >> (8 * i)) And &HFF))
			Next
		End Sub
		Public Sub PutSingle(ByVal value As Single)
			Dim b() As Byte = BitConverter.GetBytes(value)
			' BitConverter uses the machine's byte order, so reversing it gives big-endian on a
			' little-endian machine.
			Array.Reverse(b)
			Bytes.AddRange(b)
		End Sub
		Public Sub PutText(ByVal text As String, ByVal size As Integer)
			For i As Integer = 0 To size - 1
				' Pads with zero bytes up to size and cuts longer text at size. Each character is
				' stored as one byte.
				Bytes.Add(If(i < text.Length, CByte(AscW(text(i))), CByte(0)))
			Next
		End Sub
		''' <summary>
		''' A list header here is 12 bytes: the count and then 8 zero bytes. The render_model
		''' reader's header is 8 bytes.
		''' </summary>
		Public Sub PutList(ByVal count As Integer)
			Put(count, 4)
			Put(0, 8)
		End Sub
		Public Sub PutVertex(ByVal v As Single())
			For i As Integer = 0 To 13
				PutSingle(v(i))
			Next
			' Node indices are 16-bit, so a vertex takes 14 floats, 2 shorts and 2 floats, which
			' is 68 bytes.
			Put(CInt(v(14)), 2)
			Put(CInt(v(15)), 2)
			PutSingle(v(16))
			PutSingle(v(17))
		End Sub
	End Class

	''' <summary>
	''' Markers "hand" (two instances) and "head" (one); nodes root, arm, leg; region "body" with
	''' permutations "base" (one marker) and "damaged"; two geometries of two and one parts; two shaders.
	''' </summary>
	Public Sub WriteTestModel(ByVal path As String, Optional ByVal tagClass As String = "mod2")
		Dim w As New BigEndianWriter
		' 36 zero bytes and the 28-byte class field come first. Then follow the five list headers:
		' markers, nodes, regions, geometries and shaders.
		w.PutText("", 36)
		w.PutText(tagClass, 28)
		w.PutList(2) : w.PutList(3) : w.PutList(1) : w.PutList(2) : w.PutList(2)
		w.PutText("hand", 32) : w.PutList(2)
		w.PutText("head", 32) : w.PutList(1)
		For Each instance As Integer() In {New Integer() {1, 0, 5}, New Integer() {2, 1, 6}, New Integer() {0, 0, 7}}
			w.Put(instance(0), 2) : w.Put(instance(1), 2)
			w.PutSingle(0) : w.PutSingle(0) : w.PutSingle(0) : w.PutSingle(1)
			w.PutSingle(instance(2)) : w.PutSingle(0) : w.PutSingle(0)
		Next
		' Each node is its name, three shorts, a zero short, 1.5, rotation 0 0 0 1 and translation
		' 0 0 2.
		For Each node As Object() In {New Object() {"root", -1, 1, -1}, New Object() {"arm", 2, -1, 0}, New Object() {"leg", -1, -1, 0}}
			w.PutText(CStr(node(0)), 32)
			w.Put(CInt(node(1)), 2) : w.Put(CInt(node(2)), 2) : w.Put(CInt(node(3)), 2) : w.Put(0, 2)
			w.PutSingle(1.5F)
			w.PutSingle(0) : w.PutSingle(0) : w.PutSingle(0) : w.PutSingle(1)
			w.PutSingle(0) : w.PutSingle(0) : w.PutSingle(2)
		Next
		w.PutText("body", 32) : w.PutList(2)
		w.PutText("base", 32)
		For i As Integer = 1 To 5 : w.Put(0, 2) : Next
		' The sixth short is 0 for both permutations. After it comes the marker list header: one
		' for base, zero for damaged.
		w.Put(0, 2) : w.PutList(1)
		w.PutText("damaged", 32)
		For i As Integer = 1 To 5 : w.Put(1, 2) : Next
		w.Put(0, 2) : w.PutList(0)
		' The single permutation marker "gun" is written after both permutations.
		w.PutText("gun", 32) : w.Put(1, 2) : w.Put(0, 2)
		For i As Integer = 1 To 7 : w.PutSingle(0) : Next
		For g As Integer = 0 To 1
			' All geometry headers come first. Then each geometry's part headers precede that
			' geometry's vertices and strips.
			w.PutList(PartShaders(g).Length)
		Next
		For g As Integer = 0 To 1
			For p As Integer = 0 To PartShaders(g).Length - 1
				' Each part is its shader index, a zero short and three floats, followed by the
				' list headers for 3 vertices and for the strip length.
				w.Put(PartShaders(g)(p), 2) : w.Put(0, 2)
				w.PutSingle(0) : w.PutSingle(0) : w.PutSingle(0)
				w.PutList(3) : w.PutList(PartStrips(g)(p).Length)
			Next
			For p As Integer = 0 To PartShaders(g).Length - 1
				For Each v As Single() In PartVertices(g, p)
					w.PutVertex(v)
				Next
				For Each index As Integer In PartStrips(g)(p)
					w.Put(index, 2)
				Next
			Next
		Next
		Dim shaders() As String = {"shaders\metal", "shaders\glass"}
		For Each shader As String In shaders
			' Each shader reference holds a 4-character class, a 0, the path length, -1 and two
			' shorts. The paths follow as a group, each with one terminating zero byte.
			w.PutText("shdr", 4) : w.Put(0, 4) : w.Put(shader.Length, 4) : w.Put(-1, 4)
			w.Put(0, 2) : w.Put(0, 2)
		Next
		For Each shader As String In shaders
			w.PutText(shader, shader.Length + 1)
		Next
		File.WriteAllBytes(path, w.Bytes.ToArray())
	End Sub

	''' <summary>
	''' A render_model tag as read back: its class and name, and each list as text lines, one per
	''' element (numbers joined by spaces), in the order they are stored.
	''' </summary>
	Public Class RenderModelFile
		Public TagClass, Name As String
		Public Nodes, MarkerGroups, Markers, Regions, Permutations, Sections, Parts, Materials As New List(Of String)
		Public Strips As New List(Of Integer())
		Public Vertices As New List(Of Single()())
	End Class

	Public Function ReadRenderModel(ByVal path As String) As RenderModelFile
		Dim m As New RenderModelFile
		Using r As New BinaryReader(File.OpenRead(path))
			' The text is cut at size and trailing zero characters are trimmed, so padding and the
			' terminator disappear.
			Dim text = Function(size As Integer) System.Text.Encoding.ASCII.GetString(r.ReadBytes(size)).TrimEnd(ChrW(0))
			' Reads the shorts first and then the floats, joined by spaces. CStr uses the current
			' culture's number format.
			Dim numbers = Function(shorts As Integer, floats As Integer) String.Join(" ", Enumerable.Range(0, shorts).Select(Function(i) CStr(r.ReadInt16())).Concat(Enumerable.Range(0, floats).Select(Function(i) CStr(r.ReadSingle()))))
			Dim list = Function() As Integer
						   Dim count As Integer = r.ReadInt32()
						   r.ReadInt32()
						   Return count
					   End Function
			' The class sits at offset 36 and the name at offset 64, just past the 28-byte class
			' field.
			r.BaseStream.Position = 36
			m.TagClass = text(4)
			r.BaseStream.Position = 64
			m.Name = text(32)
			' The five counts are nodes, marker groups, regions, geometries (one Sections line
			' each) and materials.
			Dim counts() As Integer = {list(), list(), list(), list(), list()}
			For i As Integer = 1 To counts(0)
				m.Nodes.Add(text(32) & " " & numbers(4, 8))
			Next
			Dim instances As New List(Of Integer)
			For i As Integer = 1 To counts(1)
				m.MarkerGroups.Add(text(32))
				instances.Add(list())
			Next
			' The marker instances of all groups come after every group header, so they are read
			' as one flat run.
			For i As Integer = 1 To instances.Sum()
				m.Markers.Add(numbers(2, 7))
			Next
			Dim permutations As New List(Of Integer)
			For i As Integer = 1 To counts(2)
				m.Regions.Add(text(32))
				permutations.Add(list())
			Next
			For i As Integer = 1 To permutations.Sum()
				m.Permutations.Add(text(32) & " " & numbers(6, 0))
			Next
			Dim parts As New List(Of Integer)
			For i As Integer = 1 To counts(3)
				m.Sections.Add(numbers(0, 10))
				parts.Add(list())
			Next
			For Each partCount As Integer In parts
				Dim sizes As New List(Of Integer())
				' Part headers come first. Then the strip indices and vertices follow for each
				' part in turn.
				For p As Integer = 1 To partCount
					m.Parts.Add(numbers(2, 0))
					sizes.Add(New Integer() {list(), list()})
				Next
				For Each size As Integer() In sizes
					m.Strips.Add(Enumerable.Range(0, size(0)).Select(Function(i) CInt(r.ReadInt16())).ToArray())
					' Each vertex is 18 values. Fields 14 and 15 are shorts and are stored here as
					' Single.
					m.Vertices.Add(Enumerable.Range(0, size(1)).Select(Function(i) Enumerable.Range(0, 18).Select(Function(k) If(k = 14 OrElse k = 15, CSng(r.ReadInt16()), r.ReadSingle())).ToArray()).ToArray())
				Next
			Next
			Dim lengths As New List(Of Integer)
			For i As Integer = 1 To counts(4)
				m.Materials.Add(text(4))
				lengths.Add(r.ReadInt32())
				r.ReadInt32()
			Next
			For Each length As Integer In lengths
				' Reading length + 1 bytes takes in the terminator, which text then trims.
				m.Materials.Add(text(length + 1))
			Next
		End Using
		Return m
	End Function
End Module
