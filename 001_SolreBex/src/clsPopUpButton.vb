' Wraps three clsButton instances for the on, off and hover states and shows one of them inside a
' parent control. Every click from any of them is forwarded as this object's own event, with this
' object as sender. ParentControl must be set before DrawControl runs. DrawControl builds all
' three, gives their controls this object's Name and adds the off control. IsOn later swaps the
' displayed control by finding it under that shared Name.
Imports System.Windows.Forms
Public Class clsPopUpButton
    Inherits Control
    Public WithEvents btnOn As New clsButton
    Public WithEvents btnOff As New clsButton
    Public WithEvents btnHover As New clsButton
    Private _IsOn As Boolean = False
    Private _ParentControl As Control
    Public BindingPanel As Integer
    Public IsMoreButton As Boolean = False

    Event ButtonLeftClick(ByVal sender As Control)
    Event ButtonRightClick(ByVal sender As Control)
    Event ButtonMiddleClick(ByVal sender As Control)


    ''' <summary>
    ''' Write-only: the same text goes to all three buttons, so whichever one is shown reads the
    ''' same.
    ''' </summary>
    WriteOnly Property TText() As String
        Set(ByVal value As String)
            btnOn.Text = value
            btnOff.Text = value
            btnHover.Text = value
        End Set
    End Property

    Property IsActif() As Boolean
        Get
            ' Returns True when either the on or the off button is visible. The hover button is
            ' neither consulted nor changed.
            If btnOn.Visible = False And btnOff.Visible = False Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(ByVal value As Boolean)
            btnOn.Visible = value
            btnOff.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors IsActif. It hides the inherited Visible rather than overriding it, so code holding
    ''' this object as a Control reaches the base property instead.
    ''' </summary>
    Property Visible() As Boolean
        Get
            If btnOn.Visible = False And btnOff.Visible = False Then
                Return False
            Else
                Return True
            End If
        End Get

        Set(ByVal value As Boolean)
            btnOn.Visible = value
            btnOff.Visible = value
        End Set
    End Property

    Property ParentControl() As Control
        Get
            Return _ParentControl
        End Get
        Set(ByVal value As Control)
            _ParentControl = value
        End Set
    End Property

    Property IsOn() As Boolean
        Get
            Return _IsOn
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change does any work, so setting the current value again leaves the
            ' parent's controls untouched.
            If _IsOn <> value Then
                _IsOn = value
                Dim i
                Dim ctrlTemp As Control
                For i = 0 To _ParentControl.Controls.Count - 1
                    ctrlTemp = _ParentControl.Controls.Item(i)
                    ' All three controls share this object's Name, so the match is whichever one
                    ' is currently shown. If none matches, the flag still changes but nothing is
                    ' swapped.
                    If ctrlTemp.Name = btnOn.Control.Name Then
                        _ParentControl.Controls.Remove(ctrlTemp)
                        If _IsOn Then
                            _ParentControl.Controls.Add(btnOn.Control)
                        Else
                            _ParentControl.Controls.Add(btnOff.Control)
                        End If
                        ' Leaving at once is required. The collection was just modified, so
                        ' continuing the index loop would read shifted or out-of-range items.
                        Exit For
                    End If
                Next
            End If
        End Set
    End Property

    Public Sub DrawControl()
        btnOn.CreateControl()
        btnOff.CreateControl()
        btnHover.CreateControl()

        btnOn.Control.Name = Me.Name
        btnOff.Control.Name = Me.Name
        btnHover.Control.Name = Me.Name

        ' Only the off state is shown at first, which matches the initial IsOn value of False.
        _ParentControl.Controls.Add(btnOff.Control)
    End Sub

    Private Sub btnOff_ButtonLeftClick() Handles btnOff.ButtonLeftClick
        RaiseEvent ButtonLeftClick(Me)
    End Sub
    Private Sub btnHover_ButtonLeftClick() Handles btnHover.ButtonLeftClick
        RaiseEvent ButtonLeftClick(Me)
    End Sub
    Private Sub btnOn_ButtonLeftClick() Handles btnOn.ButtonLeftClick
        RaiseEvent ButtonLeftClick(Me)
    End Sub

    Private Sub btnOff_ButtonRightClick() Handles btnOff.ButtonRightClick
        RaiseEvent ButtonRightClick(Me)
    End Sub
    Private Sub btnHover_ButtonRightClick() Handles btnHover.ButtonRightClick
        RaiseEvent ButtonRightClick(Me)
    End Sub
    Private Sub btnOn_ButtonRightClick() Handles btnOn.ButtonRightClick
        RaiseEvent ButtonRightClick(Me)
    End Sub

    Private Sub btnOff_ButtonMiddleClick() Handles btnOff.ButtonMiddleClick
        RaiseEvent ButtonMiddleClick(Me)
    End Sub
    Private Sub btnHover_ButtonMiddleClick() Handles btnHover.ButtonMiddleClick
        RaiseEvent ButtonMiddleClick(Me)
    End Sub
    Private Sub btnOn_ButtonMiddleClick() Handles btnOn.ButtonMiddleClick
        RaiseEvent ButtonMiddleClick(Me)
    End Sub

    ''' <summary>
    ''' A click on the panel area of any of the three buttons is reported as a middle click.
    ''' </summary>
    Private Sub btnHover_PanelClick() Handles btnHover.PanelClick
        RaiseEvent ButtonMiddleClick(Me)
    End Sub
    Private Sub btnOff_PanelLeftClick() Handles btnOff.PanelClick
        RaiseEvent ButtonMiddleClick(Me)
    End Sub
    Private Sub btnOn_PanelLeftClick() Handles btnOn.PanelClick
        RaiseEvent ButtonMiddleClick(Me)
    End Sub

    ''' <summary>
    ''' Sets the text on all three buttons and records the panel index. It adds nothing to a parent
    ''' control.
    ''' </summary>
    Public Sub AttachToPanel(ByVal sText As String, ByVal pnlIndex As Integer)
        TText = sText
        BindingPanel = pnlIndex
    End Sub

End Class
