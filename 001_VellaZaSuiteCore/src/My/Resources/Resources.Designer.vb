Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("VellaZa.Suite.Core.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_Button() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_Button", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_CheckBox() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_CheckBox", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_Label() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_Label", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_LinkLabel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_LinkLabel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_ListBox() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_ListBox", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_ListView() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_ListView", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_PictureBox() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_PictureBox", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_RadioButton() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_RadioButton", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox2017_RichTextBox() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox2017_RichTextBox", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox_Form() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox_Form", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox_GradientPanel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox_GradientPanel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox_Separator() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox_Separator", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16_VSToolBox_SimpleGradientPanel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16_VSToolBox_SimpleGradientPanel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _exit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_exit", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property about() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("about", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property about256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("about256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_left() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_left", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_right_blue() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_right_blue", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_right_green() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_right_green", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clipboard() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clipboard", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clock() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clock", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property earth2_next() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("earth2_next", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property element_add() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("element_add", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property element_delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("element_delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property elements_delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("elements_delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property error512() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("error512", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property exception32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("exception32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property floppy_disk_edit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("floppy_disk_edit", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property floppy_disk_yellow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("floppy_disk_yellow", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property message() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("message", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property window_dialog() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("window_dialog", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
