Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class TorrensTransferControl

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AutoTorrensModule.TorrensTransferControl", GetType(TorrensTransferControl).Assembly)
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
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property btnDelete_Image() As System.Drawing.Bitmap
            Get
                Dim objectValue As Object = ResourceManager.GetObject("btnDelete.Image", resourceCulture)
                Return CType(objectValue, System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property btnMoveDown_Image() As System.Drawing.Bitmap
            Get
                Dim objectValue As Object = ResourceManager.GetObject("btnMoveDown.Image", resourceCulture)
                Return CType(objectValue, System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property btnMoveUp_Image() As System.Drawing.Bitmap
            Get
                Dim objectValue As Object = ResourceManager.GetObject("btnMoveUp.Image", resourceCulture)
                Return CType(objectValue, System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ITorrensTransferBindingSource_TrayLocation() As System.Drawing.Point
            Get
                Dim objectValue As Object = ResourceManager.GetObject("ITorrensTransferBindingSource.TrayLocation", resourceCulture)
                Return CType(objectValue, System.Drawing.Point)
            End Get
        End Property

        Friend Shared ReadOnly Property ttMain_TrayLocation() As System.Drawing.Point
            Get
                Dim objectValue As Object = ResourceManager.GetObject("ttMain.TrayLocation", resourceCulture)
                Return CType(objectValue, System.Drawing.Point)
            End Get
        End Property
    End Class
End Namespace
