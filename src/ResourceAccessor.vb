''' <summary>
''' Reads localized strings from the "Delete_My_Cookies.ResourceAccessor" resources embedded in this
''' assembly. The ResourceManager property builds the manager on first access and stores it in
''' resourceMan, so later reads reuse the same instance. DevVersion fetches its string through that
''' manager with resourceCulture. Nothing here assigns resourceCulture, so it stays Nothing and the
''' lookup falls back to the current UI culture. HideModuleName lets callers use these members
''' without naming the module.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module ResourceAccessor

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' The cached manager for the strings in ResourceAccessor.resx.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("Delete_My_Cookies.ResourceAccessor", GetType(ResourceAccessor).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    ''' <summary>
    ''' The version shown after the window title, with its leading space.
    ''' </summary>
    Friend ReadOnly Property DevVersion() As String
        Get
            Return ResourceManager.GetString("DevVersion", resourceCulture)
        End Get
    End Property
End Module
