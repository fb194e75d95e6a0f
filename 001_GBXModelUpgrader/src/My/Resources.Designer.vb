Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Strongly typed access to the images in My/Resources.resx.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GBXModel_Upgrader.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property aboutbox() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("aboutbox", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property banner1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("banner1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
