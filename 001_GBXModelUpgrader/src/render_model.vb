''' <summary>
''' Declares nested arrays of triangle-strip index lists, grouped per geometry and part, plus a
''' render model that reuses Module2's Region structure for its regions.
''' </summary>
Module render_model
    Structure triStrip
        Dim geometries() As triStripPartBlock
    End Structure
    Structure triStripPartBlock
        Dim parts() As triStripBlock
    End Structure
    Structure triStripBlock
        Dim stripIndex() As Integer
    End Structure
    ''' <summary>
    ''' model data
    ''' </summary>
    ''' <remarks></remarks>
    Structure RenderModel
        Dim Name As String
        Dim RegionCount As Integer
        Dim Regions() As Region
    End Structure


End Module
