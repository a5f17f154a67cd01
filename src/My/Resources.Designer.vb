Namespace My.Resources
    
    'The button images of Form1, read from Resources.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("iTunesXMLtoM3U.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        
        Friend ReadOnly Property File1414() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("File1414"), System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Folder1616() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Folder1616"), System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property List1414() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("List1414"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
