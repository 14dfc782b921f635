Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  Resources of the runtime program: the "<key>_<language>" texts read by DW_GetText and the images
    '''  of the toolbars and buttons.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SolreBex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Add_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Add_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Back() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Back", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CardAdd_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CardAdd_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CardEdit_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CardEdit_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Datagrid_cmd_buttons() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Datagrid_cmd_buttons", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Down_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Down_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Edit_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Edit_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property First() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("First", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FullScreen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FullScreen", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Go_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Go_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Last() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Last", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PictureAdd_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PictureAdd_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PictureEdit_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PictureEdit_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Preview_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Preview_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReportSmallIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ReportSmallIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Return_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Return_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UP_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UP_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Up() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Up", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ViewAll() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ViewAll", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property View_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("View_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomDown", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomIn_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomIn_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomUp", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _Next() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_Next", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property favoris() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("favoris", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property xls() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("xls", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
