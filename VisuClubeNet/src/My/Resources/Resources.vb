Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>The viewer's resources: the tray icon (a blank placeholder).</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        ''' <summary>
        ''' Created on the first read of ResourceManager and reused after.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' Base name "VisuClubeNet.Resources", looked up in this assembly.
                    resourceMan = New Global.System.Resources.ResourceManager("VisuClubeNet.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icone() As Global.System.Drawing.Icon
            Get
                ' Gives Nothing when the resource is missing. CType throws InvalidCastException
                ' when the resource is not an Icon. Lookup uses the current UI culture.
                Return CType(ResourceManager.GetObject("icone"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
