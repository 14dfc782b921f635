' Wraps a pair of nested panels, presenting them as one bordered panel: an outer panel whose back
' color shows as the border, and an inner QAPanel inset by four border widths. Size, location and
' visibility are applied to both panels through this class. Callers place the outer panel on a
' form through Control and add children through Controls, which go into the inner panel. Border
' widths take effect only when Width, Height or Location is set afterwards, so set borders first.
Option Strict Off
Option Explicit On

Public Class clsPanel
    Inherits Control


    'Event that is raised when a panel is clicked
    Public Event PanelClick()


    ''' <summary>
    ''' Pixel insets of the inner panel within the outer one; their setters only store the value and
    ''' do not resize or move anything.
    ''' </summary>
    Private _LeftBorder As Integer = 0
    Private _RightBorder As Integer = 0
    Private _TopBorder As Integer = 0
    Private _BottomBorder As Integer = 0

    ''' <summary>
    ''' Inner content panel, declared WithEvents so its Click can be relayed as PanelClick.
    ''' </summary>
    Public WithEvents _Panel As QAPanel = New QAPanel
    ''' <summary>
    ''' Outer panel; its BackColor is the visible border around the inner panel.
    ''' </summary>
    Private _ParentPanel As Panel = New Panel
    ''' <summary>
    ''' Cached sizes returned by the Width and Height getters instead of reading the panels; both
    ''' default to 10.
    ''' </summary>
    Private _Width As Integer = 10
    Private _Height As Integer = 10

    '-----------------
    ' properties
    '-----------------

    ' Control CLASS specific properties
    Public ReadOnly Property Control() As Control
        Get
            ' The outer panel is what must be added to a form's controls, since this class only
            ' builds the two panels and does not place either on screen.
            Control = _ParentPanel
        End Get
    End Property

    ' inherited props from CONTROL CLASS
    Public Property Visible() As Boolean
        Get
            Visible = _ParentPanel.Visible
        End Get
        Set(ByVal Value As Boolean)
            _ParentPanel.Visible = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = _ParentPanel.Name
        End Get
        Set(ByVal Value As String)
            _ParentPanel.Name = Value
        End Set
    End Property

    Public Property Location() As System.Drawing.Point
        Get
            Location = _ParentPanel.Location
        End Get
        Set(ByVal Value As System.Drawing.Point)
            _ParentPanel.Location = Value
            ' Only this setter applies LeftBorder and TopBorder to the inner panel's position,
            ' relative to the outer panel.
            _Panel.Location = New System.Drawing.Point(_LeftBorder, _TopBorder)
        End Set
    End Property

    Public Overridable Property Height() As Integer
        Get
            Height = _Height
        End Get
        Set(ByVal Value As Integer)
            _Height = Value
            _ParentPanel.Height = _Height
            ' Inner height is the outer height minus top and bottom borders, e.g. 50 - 4 - 6 = 40.
            _Panel.Height = _ParentPanel.Height - _TopBorder - _BottomBorder
        End Set
    End Property

    Public Overridable Property Width() As Integer
        Get
            Width = _Width
        End Get
        Set(ByVal Value As Integer)
            _Width = Value
            _ParentPanel.Width = _Width
            ' Inner width is the outer width minus left and right borders, e.g. 100 - 2 - 3 = 95.
            _Panel.Width = _ParentPanel.Width - _LeftBorder - _RightBorder
        End Set
    End Property

    ' CLASS specific properties
    Public Property LeftBorder() As Integer
        Get
            LeftBorder = _LeftBorder
        End Get
        Set(ByVal Value As Integer)
            _LeftBorder = Value
        End Set
    End Property

    Public Property RightBorder() As Integer
        Get
            RightBorder = _RightBorder
        End Get
        Set(ByVal Value As Integer)
            _RightBorder = Value
        End Set
    End Property

    Public Property TopBorder() As Integer
        Get
            TopBorder = _TopBorder
        End Get
        Set(ByVal Value As Integer)
            _TopBorder = Value
        End Set
    End Property

    Public Property BottomBorder() As Integer
        Get
            BottomBorder = _BottomBorder
        End Get
        Set(ByVal Value As Integer)
            _BottomBorder = Value
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            BorderColor = _ParentPanel.BackColor
        End Get
        Set(ByVal Value As Color)
            _ParentPanel.BackColor = Value
        End Set
    End Property

    Public Property BackColor() As Color
        Get
            BackColor = _Panel.BackColor
        End Get
        Set(ByVal Value As Color)
            _Panel.BackColor = Value
        End Set
    End Property

    Public Property BackgroundImage() As Image
        Get
            BackgroundImage = _Panel.BackgroundImage
        End Get
        Set(ByVal value As Image)
            ' A Nothing value is ignored, so an existing image cannot be cleared through this
            ' property.
            If Not (value Is Nothing) Then
                _Panel.BackgroundImage = value
            End If
        End Set
    End Property

    Public Property BackgroundImageLayout() As ImageLayout
        Get
            BackgroundImageLayout = _Panel.BackgroundImageLayout
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageLayout)
            _Panel.BackgroundImageLayout = Value
        End Set
    End Property

    '--------------------------
    ' Property Get Controls
    '--------------------------
    Public ReadOnly Property Controls() As Control.ControlCollection
        Get
            ' Children added here land inside the border area, not on the outer panel.
            Controls = _Panel.Controls
        End Get
    End Property


    '----------------------
    ' Class Constructor
    '----------------------
    Public Sub New()
        MyBase.New()


        ' The inner panel is nested but not positioned here, so it stays at the outer panel's
        ' top-left corner until Location is set.
        _ParentPanel.Controls.Add(_Panel)

        _Panel.BackColor = Color.White
        _ParentPanel.BackColor = Color.Black

        _ParentPanel.Height = _Height
        _Panel.Height = _ParentPanel.Height - _TopBorder - _BottomBorder

        _ParentPanel.Width = _Width
        _Panel.Width = _ParentPanel.Width - _LeftBorder - _RightBorder
    End Sub

    '-------------------------------------------------------------------
    ' Respond to the User clicking on a panel
    '-------------------------------------------------------------------
    Private Sub _Panel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Panel.Click

        ' Only clicks on the inner area raise PanelClick; clicks on the border strip of the outer
        ' panel do not.
        RaiseEvent PanelClick()

    End Sub

    '------------------------------
    ' Destroy Panel objects
    '------------------------------
    Public Overridable Sub clear()
        ' remove panel object
        _Panel.Dispose()
        ' After both panels are disposed, this object's properties act on disposed controls, so it
        ' should not be used again.
        _ParentPanel.Dispose()
    End Sub

End Class
