Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("EditTools.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property GetColor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GetColor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icoGetColor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoGetColor", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsArrow() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsArrow", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsColorPicker() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsColorPicker", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsColorPickerCursor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsColorPickerCursor", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsCrop() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsCrop", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsCrosshair() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsCrosshair", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsEraser() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsEraser", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsEraserCursor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsEraserCursor", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsFill() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsFill", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsFillCursor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsFillCursor", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsFlip() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsFlip", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsGradient() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsGradient", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsHand() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsHand", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsPaintbrush() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsPaintbrush", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsPaintbrushCursor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsPaintbrushCursor", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsPaintRoller() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsPaintRoller", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsPaintRollerCursor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsPaintRollerCursor", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsPen() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsPen", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsPencil() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsPencil", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsSelect() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsSelect", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsStamp() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsStamp", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsText() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsText", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsZoom() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsZoom", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsZoomIn() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsZoomIn", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icoToolsZoomOut() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoToolsZoomOut", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property toolsArrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsArrow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsColorPicker() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsColorPicker", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsColorPickerCursor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsColorPickerCursor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsCrop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsCrop", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsCrosshair() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsCrosshair", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsEraser() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsEraser", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsEraserCursor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsEraserCursor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsFill() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsFill", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsFillCursor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsFillCursor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsFlip() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsFlip", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsGradient() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsGradient", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsHand() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsHand", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsPaintbrush() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsPaintbrush", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsPaintbrushCursor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsPaintbrushCursor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsPaintRoller() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsPaintRoller", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsPaintRollerCursor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsPaintRollerCursor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsPen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsPen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsPencil() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsPencil", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsSelect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsSelect", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsStamp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsStamp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsText() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsText", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsZoom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsZoom", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolsZoomIn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolsZoomIn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
