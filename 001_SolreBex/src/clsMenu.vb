' Shows a strip of skinned tab buttons, one per project table, and scrolls it a page at a time
' with two arrow buttons when not all tabs fit. BindSkin must run first to read paddings, sizes,
' fonts, colours and images from the skin. Load then composes the off, on and hover backgrounds,
' works out how many tabs fit, builds the buttons and lays out the visible window. A tab click is
' passed on through MenuItemClicked with the zero-based table index. _FirstPanelIndex and
' _VisibleTabCount are the scroll state that the arrow clicks and resizing change.
Imports MelraRex

Public Class clsMenu
    Inherits Panel

#Region "Class Data"
    Public _prj As clsProject
    ''' <summary>
    ''' Composed tab backgrounds in the order dwButton reads them: item 1 off, item 2 on, item 3
    ''' hover (Collection is one-based).
    ''' </summary>
    Public iml As Collection
    ''' <summary>
    ''' Left arrow images: items 1 and 2 are the same plain image and item 3 is the hover image, so
    ''' the arrow's on look matches its off look.
    ''' </summary>
    Public imllh As Collection
    Public imlrh As Collection
    ''' <summary>
    ''' Tab buttons in table order; each button's Index is its position minus one.
    ''' </summary>
    Public _MenuItems As Collection
    ''' <summary>
    ''' Tab last made current by SetActive; it returns to the off look before another tab turns on.
    ''' </summary>
    Public CurrentMenuItem As dwButton
    '------------------------------------
    '------- Events ---------------------
    '------------------------------------
    Public Event MenuItemClicked(ByVal indx As Integer)
    '------------------------------------
    '--------OnColumns Data ---------------------
    '---------------------------------------------
    Public _MenuItemOnFont As Font
    Private _MenuItemOnForeColor As Color
    Private _MenuItemOnLeftImage As Image
    Private _MenuItemOnRightImage As Image
    Private _MenuItemOnMiddleImage As Image
    '------------------------------------
    '----------- OFF Columns Data ------------------
    '------------------------------------
    Private _MenuItemOffFont As Font
    Private _MenuItemOffForeColor As Color
    Private _MenuItemOffLeftImage As Image
    Private _MenuItemOffRightImage As Image
    Private _MenuItemOffMiddleImage As Image
    '------------------------------------
    '----------- Hover Columns Data ------------------
    '------------------------------------
    Private _MenuItemHoverFont As Font
    Private _MenuItemHoverForeColor As Color
    Private _MenuItemHoverLeftImage As Image
    Private _MenuItemHoverRightImage As Image
    Private _MenuItemHoverMiddleImage As Image
    '------------------------------------
    '----------- More Columns Data ------------------
    '------------------------------------
    Private _MenuItemMoreLeftImage As Image
    Private _MenuItemMoreRightImage As Image
    Private _MenuItemMoreLeftImageHover As Image
    Private _MenuItemMoreRightImageHover As Image
    Private _MenuItemMoreTopPadding As Integer
    Private _MenuItemMoreLeftPadding As Integer

    '--------------------------------------------------------
    '----------- General Properties -------------------------
    '--------------------------------------------------------
    Private _MenuItemTopPadding As Integer
    Private _MenuPanelLeftPadding As Integer
    Private _MenuAlign As String
    Private _Location As Point
    Private _Width As Integer
    Private _Height As Integer
    ''' <summary>
    ''' Tab width in pixels; nothing in this class sets it, and while it is 0 SetTabsCount and
    ''' SetVisibleMenuItems return at once.
    ''' </summary>
    Public _ItemWidth As Integer
    Private _ItemHeight As Integer
    Private _SkinId As clsSkin
    Private _VisibleTabCount As Integer
    Private _MainVisibleTabCount As Integer
    ''' <summary>
    ''' Zero-based index of the leftmost tab shown; AdjustFirstpanelIndex keeps it between 0 and
    ''' MenuPanelCount minus _VisibleTabCount.
    ''' </summary>
    Private _FirstPanelIndex As Integer
    ''' <summary>
    ''' True when there are more tables than tabs that fit, so the arrow buttons are shown.
    ''' </summary>
    Private _BuildMoreTab As Boolean
    Private _MoreLeftButton As dwButton
    Private _MoreRightButton As dwButton
    Public RightPadding As Integer
    Public _parent As Form
    Public MenuPanelCount As Integer

#End Region


#Region "Properties"
    ' ----------------------------------------------------------------
    '---------------- Methodes --------------------------------------
    '-----------------------------------------------------------------
    Private Sub SetVisibleMenuItems()
        If _ItemWidth = 0 Then Exit Sub
        Dim indx As Integer
        Dim itm As dwButton
        For Each itm In _MenuItems
            If itm.Index < _FirstPanelIndex Or itm.Index > _FirstPanelIndex + _VisibleTabCount - 1 Then
                itm.SetVisible(False)
            Else
                itm.SetVisible(True)
                itm.Location = New Point(indx * _ItemWidth + _MenuPanelLeftPadding, 0)
                indx = indx + 1
            End If
        Next
        If _BuildMoreTab = True Then
            _MoreLeftButton.Visible = True
            _MoreLeftButton.Location = New Point(indx * _ItemWidth + _MenuPanelLeftPadding + _MenuItemMoreLeftPadding, _MenuItemMoreTopPadding)
            _MoreRightButton.Visible = True
            _MoreRightButton.Location = New Point(indx * _ItemWidth + _MenuPanelLeftPadding + _MenuItemMoreLeftPadding + 2 + _MenuItemMoreLeftImage.Width, _MenuItemMoreTopPadding)
        Else
            _MoreLeftButton.Visible = False
            _MoreRightButton.Visible = False
        End If
        ' On the arrows IsSelected means that direction is blocked: it stops the click from
        ' scrolling and stops the hover look. The left arrow is blocked on the first page.
        If _FirstPanelIndex = 0 Then
            _MoreLeftButton.IsSelected = True
        Else
            _MoreLeftButton.IsSelected = False
        End If

        ' Blocks the right arrow once the last tab is on screen (first + visible >= count). With 8
        ' tabs and 5 visible, first 3 blocks it (3+5+1 > 8), but first 2 does not, because tab 7
        ' is still hidden.
        If _FirstPanelIndex + _VisibleTabCount + 1 > _MenuItems.Count Then
            _MoreRightButton.IsSelected = True
        Else
            _MoreRightButton.IsSelected = False
        End If
    End Sub

    '*********************************************************** 
    ' Load: 
    '*********************************************************** 
    Public Sub Load()
        CreateImageList()
        SetTabsCount()
        _MainVisibleTabCount = _VisibleTabCount
        CreateTabs()
        SetVisibleMenuItems()
    End Sub

    ''' <summary>
    ''' Adds off, on and hover in that order, the order dwButton reads them. The arrows get no
    ''' composed image: their plain image is added twice, so their off and on looks are the same.
    ''' </summary>
    Public Sub CreateImageList()
        Dim im As Image
        im = CreateImage(_MenuItemOffLeftImage, _MenuItemOffRightImage, _MenuItemOffMiddleImage)
        iml.Add(im)
        im = CreateImage(_MenuItemOnLeftImage, _MenuItemOnRightImage, _MenuItemOnMiddleImage)
        iml.Add(im)
        im = CreateImage(_MenuItemHoverLeftImage, _MenuItemHoverRightImage, _MenuItemHoverMiddleImage)
        iml.Add(im)
        imllh.Add(_MenuItemMoreLeftImage)
        imllh.Add(_MenuItemMoreLeftImage)
        imllh.Add(_MenuItemMoreLeftImageHover)

        imlrh.Add(_MenuItemMoreRightImage)
        imlrh.Add(_MenuItemMoreRightImage)
        imlrh.Add(_MenuItemMoreRightImageHover)

    End Sub

    ''' <summary>
    ''' Builds one background of _ItemWidth by _ItemHeight. The middle image is tiled across, then
    ''' the left cap is drawn at the left edge and the right cap flush with the right edge, on top
    ''' of the tiles.
    ''' </summary>
    Public Function CreateImage(ByRef lim As Image, ByRef rim As Image, ByRef mim As Image) As Image
        Dim hdc As Graphics
        Dim lp As Integer = 0
        Dim img As Image
        '--------- Create The Menu Background ------------
        Using mg As Graphics = Graphics.FromImage(mim)
            img = New Bitmap(_ItemWidth, _ItemHeight, mg)
        End Using
        hdc = Graphics.FromImage(img)
        ' Tiles until the next start passes the width. E.g. middle width 30 and item width 100
        ' draw at 0, 30, 60 and 90, then stop at 120; anything beyond the bitmap is clipped.
        Do While True
            hdc.DrawImage(mim, lp, 0)
            lp = lp + mim.Width
            If lp > _ItemWidth Then Exit Do
        Loop
        '-------- Add Left Panel -----------
        hdc.DrawImage(lim, 0, 0)
        '-------- Add Right Panel -----------
        hdc.DrawImage(rim, _ItemWidth - rim.Width, 0)
        hdc.Dispose()
        Return img
    End Function

    ''' <summary>
    ''' Counts the whole tabs that fit between the left padding and RightPadding. If there are more
    ''' tables than that, it takes off the arrows' width and the 2-pixel gap and counts again. E.g.
    ''' width 620, both paddings 10 and item width 100 give 6. With 8 tables and 20-pixel arrows,
    ''' 558/100 gives 5 and arrows are built. With 4 tables the count is 4, not 6.
    ''' </summary>
    Public Sub SetTabsCount()
        If _ItemWidth = 0 Then Exit Sub
        _VisibleTabCount = CInt(Fix((Width - _MenuPanelLeftPadding - RightPadding) / _ItemWidth))
        MenuPanelCount = _prj.Tables.Count
        If MenuPanelCount > _VisibleTabCount Then
            _VisibleTabCount = CInt(Fix((Width - _MenuPanelLeftPadding - RightPadding - _MenuItemMoreLeftPadding - 2 - _MenuItemMoreLeftImage.Width - _MenuItemMoreRightImage.Width) / _ItemWidth))
            _BuildMoreTab = True
        Else
            _VisibleTabCount = MenuPanelCount
            _BuildMoreTab = False
        End If
    End Sub

    ''' <summary>
    ''' Creates one tab per table, then the two arrows. Size, images and fonts are set before Init,
    ''' which takes the label width from the button and applies the off look. Tabs get Index 0 to
    ''' n-1. The arrows get -1 and -2 and go to their own handlers.
    ''' </summary>
    Public Sub CreateTabs()
        Dim lp As Integer
        Dim itm As dwButton
        Dim tbl As clsTable


        For lp = 0 To _prj.Tables.Count - 1
            tbl = _prj.Tables.Item(lp + 1)
            itm = New dwButton
            Controls.Add(itm)
            AddHandler itm.MenuItemClick, AddressOf Item_click
            itm.Name = "MenuButton" & lp
            itm._parent = Me
            itm.iml = iml
            itm.font_Off = _MenuItemOffFont
            itm.txt_color_Off = _MenuItemOffForeColor
            itm.font_On = _MenuItemOnFont
            itm.txt_color_On = _MenuItemOnForeColor
            itm.font_Hover = _MenuItemHoverFont
            itm.txt_color_Hover = _MenuItemHoverForeColor
            itm.lbl.Text = tbl.SmallTitle
            itm.Height = _ItemHeight
            itm.Width = _ItemWidth
            itm.Init(lp, _MenuItemTopPadding)
            _MenuItems.Add(itm)
        Next
        _MoreLeftButton = New dwButton
        Controls.Add(_MoreLeftButton)
        AddHandler _MoreLeftButton.MenuItemClick, AddressOf Left_click
        _MoreLeftButton.Name = "LeftMoreButton"
        _MoreLeftButton._parent = Me
        _MoreLeftButton.iml = imllh
        _MoreLeftButton.lbl.Text = ""
        _MoreLeftButton.Height = _MenuItemMoreLeftImage.Height
        _MoreLeftButton.Width = _MenuItemMoreLeftImage.Width
        _MoreLeftButton.Init(-1, _MenuItemMoreTopPadding)

        _MoreRightButton = New dwButton
        Controls.Add(_MoreRightButton)
        AddHandler _MoreRightButton.MenuItemClick, AddressOf Right_click
        _MoreRightButton.Name = "RightMoreButton"
        _MoreRightButton._parent = Me
        _MoreRightButton.iml = imlrh
        _MoreRightButton.lbl.Text = ""
        _MoreRightButton.Height = _MenuItemMoreLeftImage.Height
        _MoreRightButton.Width = _MenuItemMoreLeftImage.Width
        _MoreRightButton.Init(-2, _MenuItemMoreTopPadding)
    End Sub

    ''' <summary>
    ''' Only forwards the zero-based index; marking the tab current needs a separate SetActive call.
    ''' </summary>
    Public Sub Item_click(ByVal indx As Integer)
        RaiseEvent MenuItemClicked(indx)
    End Sub

    ''' <summary>
    ''' Resets the arrow from its hover image. Unless the arrow is blocked, it moves back one page
    ''' and clamps: first 3 with 5 visible becomes -2, then 0.
    ''' </summary>
    Public Sub Left_click(ByVal indx As Integer)
        _MoreLeftButton.BackgroundImage = imllh.Item(1)
        If _MoreLeftButton.IsSelected = True Then Exit Sub
        _FirstPanelIndex = _FirstPanelIndex - _VisibleTabCount
        AdjustFirstpanelIndex()
        SetVisibleMenuItems()
    End Sub

    ''' <summary>
    ''' Moves forward one page unless blocked. The clamp keeps the last page flush with the end: 8
    ''' tabs, 5 visible, first 0 becomes 5, then 3.
    ''' </summary>
    Public Sub Right_click(ByVal indx As Integer)
        _MoreRightButton.BackgroundImage = imlrh.Item(1)
        If _MoreRightButton.IsSelected = True Then Exit Sub
        _FirstPanelIndex = _FirstPanelIndex + _VisibleTabCount
        AdjustFirstpanelIndex()
        SetVisibleMenuItems()
    End Sub


    ''' <summary>
    ''' Reads the project's skin into the fields the rest of the class uses, so it must come before
    ''' Load. An integer setting changes its field only when the element is found.
    ''' </summary>
    Public Sub BindSkin(ByRef prj As clsProject)
		' Receives red, green and blue for the colour elements; the colours are built fully
		' opaque.
		Dim c(2) As Integer
        _SkinId = prj._Skin
        _prj = prj
        Dim v As Integer

			'=================================
			'--------- Generals data --------
			'==================================
        If _SkinId.GetIntElement("Menu.LeftPadding", v) Then _MenuPanelLeftPadding = v ' panel left Padding
        If _SkinId.GetIntElement("Menu.Height", v) Then Height = v
        BackgroundImage = GetCtlBackgroundImage(_SkinId, "Menu.BackgroundImage")
        BackgroundImageLayout = GetCtlBackgroundImageImageLayout(_SkinId, "Menu.BackGroundImageLayout")
        If _SkinId.GetIntElement("Menu.Item.Height", v) Then _ItemHeight = v
        If _SkinId.GetIntElement("Menu.Item.TopPadding", v) Then _MenuItemTopPadding = v

			'==================================
			'--------- ON Columns data-------
			'==================================
        If _SkinId.GetColorElement("Menu.Item.ItemOn.ForeColor", c) Then _MenuItemOnForeColor = Color.FromArgb(c(0), c(1), c(2))
        _MenuItemOnFont = GetCtlFont(_SkinId, "Menu.Item.ItemOn.Font.Family", "Menu.Item.ItemOn.Font.Size", "Menu.Item.ItemOn.Font.Style")
        _MenuItemOnLeftImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemOn.LeftImage")
        _MenuItemOnMiddleImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemOn.MiddleImage")
        _MenuItemOnRightImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemOn.RightImage")
			'==================================
			'----------- OFF_COLUMNS----------
			'==================================
        If _SkinId.GetColorElement("Menu.Item.ItemOff.ForeColor", c) Then _MenuItemOffForeColor = Color.FromArgb(c(0), c(1), c(2))
        _MenuItemOffFont = GetCtlFont(_SkinId, "Menu.Item.ItemOff.Font.Family", "Menu.Item.ItemOff.Font.Size", "Menu.Item.ItemOff.Font.Style")
        _MenuItemOffLeftImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemOff.LeftImage")
        _MenuItemOffMiddleImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemOff.MiddleImage")
        _MenuItemOffRightImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemOff.RightImage")

			'==================================
			'----------- Hover_COLUMNS----------
			'==================================
        If _SkinId.GetColorElement("Menu.Item.ItemHover.ForeColor", c) Then _MenuItemHoverForeColor = Color.FromArgb(c(0), c(1), c(2))
        _MenuItemHoverFont = GetCtlFont(_SkinId, "Menu.Item.ItemHover.Font.Family", "Menu.Item.ItemHover.Font.Size", "Menu.Item.ItemHover.Font.Style")
        _MenuItemHoverLeftImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemHover.LeftImage")
        _MenuItemHoverMiddleImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemHover.MiddleImage")
        _MenuItemHoverRightImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemHover.RightImage")

			'==================================
			'----------- More data ---------------------
			'==================================
        _MenuItemMoreLeftImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemMore.LeftImage")
        _MenuItemMoreRightImage = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemMore.RightImage")
        _MenuItemMoreLeftImageHover = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemMore.LeftImageHover")
        _MenuItemMoreRightImageHover = GetCtlBackgroundImage(_SkinId, "Menu.Item.ItemMore.RightImageHover")
        If _SkinId.GetIntElement("Menu.Item.ItemMore.TopPadding", v) Then _MenuItemMoreTopPadding = v

    End Sub

    ''' <summary>
    ''' The upper clamp runs first. When there are fewer tables than visible tabs it gives a
    ''' negative start, which the second line turns into 0.
    ''' </summary>
    Private Sub AdjustFirstpanelIndex()
        If _FirstPanelIndex + _VisibleTabCount - 1 > MenuPanelCount - 1 Then _FirstPanelIndex = MenuPanelCount - _VisibleTabCount
        If _FirstPanelIndex < 0 Then _FirstPanelIndex = 0
    End Sub

    ''' <summary>
    ''' indx is zero-based and maps to item indx + 1. The old tab turns off before the new one turns
    ''' on, so this method leaves only one tab in the on look.
    ''' </summary>
    Public Sub SetActive(ByVal indx As Integer)

        If CurrentMenuItem IsNot Nothing Then CurrentMenuItem.SetPicProperties(False)
        CurrentMenuItem = _MenuItems.Item(indx + 1)
        CurrentMenuItem.SetPicProperties(True)
    End Sub

    ''' <summary>
    ''' Recounts the tabs that fit, re-clamps the scroll position to the new count and lays the tabs
    ''' out again.
    ''' </summary>
    Private Sub clsMenu_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        SetTabsCount()
        AdjustFirstpanelIndex()
        SetVisibleMenuItems()
    End Sub
#End Region
End Class
