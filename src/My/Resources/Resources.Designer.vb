Option Strict On
Option Explicit On


Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ValroVio.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property DefaultConfigUse() As String
            Get
                Return ResourceManager.GetString("DefaultConfigUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExeIcon() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ExeIcon", resourceCulture)
                Return CType(obj, Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property FormBasisBack() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FormBasisBack", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FunctionButtonBack() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FunctionButtonBack", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FunctionButtonBackF() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FunctionButtonBackF", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SystemBefore() As String
            Get
                Return ResourceManager.GetString("SystemBefore", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Title() As String
            Get
                Return ResourceManager.GetString("Title", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
