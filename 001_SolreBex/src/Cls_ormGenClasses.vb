' Draws a bordered panel by hosting an inner QCPanel inside an outer Panel: the outer panel's back
' colour shows only in the strip left around the inner one, and that strip acts as the border. The
' constructor calls Init, which creates the inner panel, so it exists before any property setter
' touches it. The Width, Height and Location setters recompute the inner panel's size and offset
' from the four border widths. BindSkin reads colours, border widths, height and background image
' from a clsSkin under a key prefix. QCPanel can suppress its own painting through _Afficher.
Imports System.IO.File
Imports System.Xml.XPath
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports MelraRex
Imports MelraRex.clsGeneralTools
Imports SolreBex.DeliaAdoConnectionString
Imports tinyint = System.SByte

Imports Microsoft.VisualBasic.Collection
Imports DevExpress.XtraEditors


''' <summary>
''' The outer panel keeps the border colour, and the inner panel carries the visible content, back
''' colour and background image.
''' </summary>
Public Class ucPanel
    Inherits System.Windows.Forms.Panel

#Region " Panel Wrapper Members "
    ' Panel wrapper for border
    Private _LeftBorder As Integer = 0
    Private _RightBorder As Integer = 0
    Private _TopBorder As Integer = 0
    Private _BottomBorder As Integer = 0
    ''' <summary>
    ''' This is created in Init during construction, and every setter below dereferences it without
    ''' a null check.
    ''' </summary>
    Private WithEvents _Panel As QCPanel
    Private _Width As Integer = 10
    Private _Height As Integer = 10
    Private Backclr As Color = Nothing

    '------------------------------------------------------------------------------------------------------
    Public Shadows Property Location() As Point
        '------------------------------------------------------------------------------------------------------
        Get
            Return MyBase.Location
        End Get
        Set(ByVal value As Point)
            MyBase.Location = value
            ' The inner panel is placed at the left and top border widths relative to the outer
            ' panel, whatever point the outer panel moves to.
            _Panel.Location = New Point(_LeftBorder, _TopBorder)
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------
    Public Shadows Property Height() As Integer
        '------------------------------------------------------------------------------------------------------
        Get
            Return MyBase.Height
        End Get
        Set(ByVal value As Integer)
            MyBase.Height = value
            ' The inner height is the outer height minus the top and bottom borders; for example,
            ' Height 100 with TopBorder 2 and BottomBorder 3 gives an inner height of 95.
            _Panel.Height = value - _TopBorder - _BottomBorder
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------
    Public Shadows Property Width() As Integer
        '------------------------------------------------------------------------------------------------------
        Get
            Return MyBase.Width
        End Get
        Set(ByVal value As Integer)
            MyBase.Width = value
            ' The inner width is the outer width minus the left and right borders, so borders
            ' wider than the panel yield a negative value.
            _Panel.Width = value - _LeftBorder - _RightBorder
        End Set
    End Property

    ' Need to replicate these properties since panel has a fixed border style
    '------------------------------------------------------------------------------------------------------
    Public Property LeftBorder() As Integer
        '------------------------------------------------------------------------------------------------------
        Get
            Return _LeftBorder
        End Get
        Set(ByVal value As Integer)
            ' The border setters only store the value; the inner panel is resized or moved only
            ' when Width, Height or Location is next assigned.
            _LeftBorder = value
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------
    Public Property RightBorder() As Integer
        '------------------------------------------------------------------------------------------------------
        Get
            Return _RightBorder
        End Get
        Set(ByVal value As Integer)
            _RightBorder = value
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------
    Public Property TopBorder() As Integer
        '------------------------------------------------------------------------------------------------------
        Get
            Return _TopBorder
        End Get
        Set(ByVal value As Integer)
            _TopBorder = value
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------
    Public Property BottomBorder() As Integer
        '------------------------------------------------------------------------------------------------------
        Get
            Return _BottomBorder
        End Get
        Set(ByVal value As Integer)
            _BottomBorder = value
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------
    Public Shadows Property BorderColor() As Color
        '------------------------------------------------------------------------------------------------------
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            ' The border colour is the outer panel's own back colour, which is visible only where
            ' the inner panel does not cover it.
            MyBase.BackColor = value
        End Set
    End Property


    ' Properties for color and image of wrapped panel
    '------------------------------------------------------------------------------------------------------
    Public Property BackColor() As Color
        '------------------------------------------------------------------------------------------------------
        Get
            Return _Panel.BackColor
        End Get
        Set(ByVal value As Color)
            ' Unlike BorderColor, this writes to the inner panel, so the two colours stay
            ' independent.
            _Panel.BackColor = value
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------
    Public Shadows Property BackgroundImage() As Image
        '------------------------------------------------------------------------------------------------------
        Get
            Return _Panel.BackgroundImage
        End Get
        Set(ByVal value As Image)
            ' Assigning Nothing is ignored, so a missing skin image leaves the current image in
            ' place.
            If Not value Is Nothing Then
                _Panel.BackgroundImage = value
            End If
        End Set
    End Property
    '------------------------------------------------------------------------------------------------------
    Public Shadows Property BackgroundImageLayout() As ImageLayout
        '------------------------------------------------------------------------------------------------------
        Get
            Return _Panel.BackgroundImageLayout
        End Get
        Set(ByVal value As ImageLayout)
            _Panel.BackgroundImageLayout = value
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------
    Public ReadOnly Property Panel() As QCPanel
        '------------------------------------------------------------------------------------------------------
        Get
            Return _Panel
        End Get
    End Property
    '------------------------------------------------------------------------------------------------------
    Public Sub Init()
        '------------------------------------------------------------------------------------------------------

        _Panel = New QCPanel()
        _Panel.Location = New Point(0, 0)
        ' The inner panel starts at the origin and keeps its default size until a Width, Height or
        ' Location setter adjusts it.
        Me.Controls.Add(_Panel)

    End Sub

#End Region

    '------------------------------------------------------------------------------------------------------
    Sub New()
        '------------------------------------------------------------------------------------------------------
        '----- init panel
        Init()

    End Sub
    '------------------------------------------------------
    Public Overridable Sub BindSkin(ByRef skn As clsSkin, ByVal prefix As String)
        '------------------------------------------------------

        Dim clr() As Integer = {0, 0, 0}
        Dim i As Integer
        Dim bl As Boolean
        '------------------------------
        ' background color
        '------------------------------
        bl = skn.GetColorElement(prefix & ".BackColor", clr)
        ' The lookup result gates each assignment, so a key absent from the skin leaves the
        ' current value unchanged.
        If bl Then
            ' The three entries are used as red, green and blue, and Color.FromArgb throws if any
            ' falls outside 0 to 255.
            Me.BackColor = Color.FromArgb(clr(0), clr(1), clr(2))
        End If

        '-------------------------------
        ' border color
        '-------------------------------
        bl = skn.GetColorElement(prefix & ".Border.Color", clr)
        If bl Then
            Me.BorderColor = Color.FromArgb(clr(0), clr(1), clr(2))
        End If

        '-------------------------------
        ' border width
        '-------------------------------
        ' All
        bl = skn.GetIntElement(prefix & ".Border.width", i)
        ' The shared width is applied first and the per-side keys below override it; for example,
        ' width 2 with Left.width 5 gives left 5 and the other sides 2.
        If bl Then
            Me.LeftBorder = i
            Me.RightBorder = i
            Me.TopBorder = i
            Me.BottomBorder = i
        End If
        ' Left
        bl = skn.GetIntElement(prefix & ".Border.Left.width", i)
        If bl Then
            Me.LeftBorder = i
        End If
        ' Right
        bl = skn.GetIntElement(prefix & ".Border.Right.width", i)
        If bl Then
            Me.RightBorder = i
        End If
        ' Top
        bl = skn.GetIntElement(prefix & ".Border.Top.width", i)
        If bl Then
            Me.TopBorder = i
        End If
        ' Bottom
        bl = skn.GetIntElement(prefix & ".Border.Bottom.width", i)
        If bl Then
            Me.BottomBorder = i
        End If

        '----------------------------------------------
        ' Height
        '----------------------------------------------

        bl = skn.GetIntElement(prefix & ".Height", i)
        ' Height is set after all border widths, so its setter computes the inner height from the
        ' skinned top and bottom borders.
        If bl Then
            Me.Height = i
        End If

        ' The image goes through the BackgroundImage setter, so a Nothing result keeps the
        ' existing image.
        Me.BackgroundImage = clsWinForm.GetCtlBackgroundImage(skn, prefix & ".BackgroundImage")
        Me.BackgroundImageLayout = clsWinForm.GetCtlBackgroundImageImageLayout(skn, prefix & ".BackgroundImageLayout")

    End Sub ' BindSkin		
    '----------------------------------------------------
    Public Overridable Sub clear()
        '----------------------------------------------------
        Me.Panel.Dispose()
        ' The inner panel is disposed before the outer panel that contains it.
        Me.Dispose()
    End Sub

End Class ' ucPanel
'*************************************************************************
Public Class QCPanel
    Inherits System.Windows.Forms.Panel


    ''' <summary>
    ''' When False, QCPanel passes no paint messages to the base class, so the control stops drawing
    ''' itself while still handling all other messages.
    ''' </summary>
    Public _Afficher As Boolean = True
    Public Declare Function GetWindowDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr

    ''' <summary>
    ''' &amp;H85 is WM_NCPAINT and &amp;HF is WM_PAINT, the non-client and client paint messages.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        ' Messages other than the two paint messages always reach the base handler, and the paint
        ' messages reach it only while _Afficher is True.
        If Not m.Msg = &H85 And Not m.Msg = &HF Then
            MyBase.WndProc(m)
        Else
            If _Afficher Then MyBase.WndProc(m)
        End If

    End Sub 'WndProc


End Class
