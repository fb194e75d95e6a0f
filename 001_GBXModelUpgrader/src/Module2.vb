''' <summary>
''' Declares the value types that describe one model in memory. A model holds marker and node lists,
''' regions split into permutations that carry their own markers, geometries split into parts of
''' vertices and triangles, and shader paths. Every array sits beside a separate count field, so
''' code that fills or resizes an array must set the matching count itself. The module-level
''' gbxmodel1 holds one shared model that any code in the project can read or replace.
''' </summary>
Module Module2

    ''' <summary>
    ''' Per-part flags, each starting False because Boolean structure fields default to False until
    ''' something sets them.
    ''' </summary>
    Structure postProcessOption
        Dim SwapFirstTri As Boolean 'this involves flipping the first triangle around (i.e. swap first and last index position)
        Dim reverseIndex As Boolean 'goes in reverse order: {1,2,3,4,5} -> {5,4,3,2,1}
        Dim flipNormal As Boolean
        Dim uvFix As Boolean
        Dim compressed As Boolean
    End Structure

    ''' <summary>
    ''' Being a Structure, a copied part gets its own counts, bounds and options, but its vertecies
    ''' and triangles fields still point at the same arrays as the original, so editing one copy's
    ''' vertices changes both.
    ''' </summary>
    Structure GeometryPart
        Dim postOptions As postProcessOption
        Dim bounds As VertexBounds

        Dim shaderIndex As Integer
        Dim centriod As vector3d
        Dim vertexCount As Integer
        Dim cVertexCount As Integer
        Dim vertecies() As ModelVertex
        Dim triangleCount As Integer
        Dim triangles() As FaceIndex3d

    End Structure

    ''' <summary>
    ''' All ten limits default to 0, so a fresh part's box is the single point at the origin until
    ''' the limits are set from real vertex positions and texture coordinates.
    ''' </summary>
    Structure VertexBounds
        Dim xMin As Single
        Dim xMax As Single
        Dim yMin As Single
        Dim yMax As Single
        Dim zMin As Single
        Dim zMax As Single


        Dim texCoordXMax As Single
        Dim texCoordXMin As Single
        Dim texCoordYMax As Single
        Dim texCoordYMin As Single

    End Structure


    Structure ModelVertex
        Dim position As vector3d
        Dim normal As vector3d
        Dim binormal As vector3d
        Dim tangent As vector3d
        Dim textureCoord As vector2d

        ''' <summary>
        ''' Each vertex carries two node slots, each an index paired with a weight.
        ''' </summary>
        Dim node0index As Integer
        Dim node1index As Integer
        Dim node0weight As Single
        Dim node1weight As Single

    End Structure

    Structure ModelGeometry
        Dim partCount As Integer
        Dim totalVertexCount As Integer
        Dim totalTriangleCount As Integer
        Dim parts() As GeometryPart
    End Structure

    ''' <summary>
    ''' Links to other nodes are stored as plain integers in each record rather than as references,
    ''' so reordering the node list changes what they point at.
    ''' </summary>
    Structure NodeObject
        Dim name As String
        Dim nextSiblingNodeIndex As Integer
        Dim firstChildNodeIndex As Integer
        Dim parentNodeIndex As Integer
        Dim distanceFromParent As Single
        Dim rotation As vector4d
        Dim translation As vector3d
    End Structure

    Structure MarkerObject
        Dim name As String
        Dim nodeIndex As Integer
        Dim permuationIndex As Integer
        Dim rotation As vector4d
        Dim translation As vector3d
        Dim markerInstanceCount As Integer
        Dim markerInstances() As MarkerInstance
    End Structure

    Structure MarkerInstance
        Dim nodeIndex As Integer
        Dim permuationIndex As Integer
        Dim rotation As vector4d
        Dim translation As vector3d
    End Structure

    Structure ModelPermutation
        Dim name As String
        Dim superLowIndex As Integer '0
        Dim lowIndex As Integer
        Dim mediumIndex As Integer
        Dim highIndex As Integer
        Dim superHigh As Integer '4
        Dim markerCount As Integer
        Dim markers() As MarkerObject
    End Structure

    Structure Region
        Dim name As String
        Dim permuationCount As Integer
        Dim permutations() As ModelPermutation
    End Structure

    Structure Shader
        Dim path As String
        ''' <summary>
        ''' The length is kept apart from path, so assigning a new path does not update it.
        ''' </summary>
        Dim pathStringLenght As Integer
        Dim permuationIndex As Integer
    End Structure

    Structure gbxmodel
        Dim name As String
        Dim markerCount As Integer 'size of marker list
        Dim markers() As MarkerObject
        'markers are just points
        Dim nodeCount As Integer 'number of nodes in list
        Dim nodes() As NodeObject 'node list

        Dim regionCount As Integer
        Dim regions() As Region
        Dim geometryCount As Integer
        Dim geometries() As ModelGeometry 'contains reference broken up by parts
        Dim shaderCount As Integer
        Dim shaders() As Shader
    End Structure

    Structure vector2d
        Dim x As Single
        Dim y As Single
    End Structure

    Structure vector3d
        Dim x As Single
        Dim y As Single
        Dim z As Single
    End Structure

    Structure vector4d
        Dim i As Single
        Dim j As Single
        Dim k As Single
        Dim w As Single
    End Structure

    ''' <summary>
    ''' One shared instance for the whole program; assigning it to a local copies the scalar fields,
    ''' while the arrays inside stay shared with this instance.
    ''' </summary>
    Public gbxmodel1 As gbxmodel
End Module
