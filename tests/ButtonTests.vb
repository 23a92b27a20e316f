Imports ElleTo
Imports LMWebCreatorKernelRes11

''' <summary>Placing a button, the host's tabs, DHTML and live size.</summary>
Public Class ButtonTests
    ''' <summary>
    ''' Checks the defaults a freshly placed button gets: 10-pixel margins on every side, floating
    ''' placement, no children, not full width, white text, a 140 by 140 default size, anchors that
    ''' move only, one link, default mouse and visual actions but no control-bar actions, and its
    ''' page marker and preset name.
    ''' </summary>
    <Fact> Public Sub PlacingAButtonSetsItsDefaults()
        Dim button As OBJjQIconButton = NewButton()
        Dim wrapper = button.m_objectwrp
        Assert.Equal(New Integer() {10, 10, 10, 10}, New Integer() {wrapper.margin_top, wrapper.margin_bottom, wrapper.margin_left, wrapper.margin_right})
        Assert.Equal(1, wrapper.floating)
        Assert.False(wrapper.IsCanBeParent)
        Assert.Equal(0, wrapper.IsFullWidth)
        Assert.Equal(Color.White.ToArgb(), button.m_textFont.col.ToArgb())
        Dim w, h As Integer
        button.GetDefaultWH(w, h)
        Assert.Equal({140, 140}, {w, h})
        Dim move, proportional, left, top, right, bottom As Boolean
        button.GetAnchorFlags(move, proportional, left, top, right, bottom)
        Assert.Equal({True, False, False, False, False, False}, {move, proportional, left, top, right, bottom})
        Assert.Equal(1, button.WantLink())
        Assert.True(button.WantDefaultMouseEvents())
        Assert.True(button.WantDefaultVisualActions())
        Assert.False(button.WantDefaultControlBarActions())
        Assert.Equal("jQButton {", button.SetPageMarkerTag())
        Assert.Equal("Icon button", button.GetPresetName())
    End Sub

    ''' <summary>
    ''' The text colour follows the GlobalColor2 palette entry. With (200, 200, 40), red and green
    ''' count as light, so the text turns black. With (200, 40, 40), only red is light, so the text
    ''' stays white.
    ''' </summary>
    <Fact> Public Sub TextTurnsBlackOnlyWhenTwoChannelsAreLight()
        Dim kernel = NewKernel()
        kernel.Palette("GlobalColor2") = Color.FromArgb(200, 200, 40)
        Assert.Equal(Color.Black.ToArgb(), NewButton(kernel).m_textFont.col.ToArgb())
        kernel.Palette("GlobalColor2") = Color.FromArgb(200, 40, 40)
        Assert.Equal(Color.White.ToArgb(), NewButton(kernel).m_textFont.col.ToArgb())
    End Sub

    ''' <summary>
    ''' With GlobalColor2 missing from the palette, the expected text colour is black.
    ''' </summary>
    <Fact> Public Sub UnknownPaletteColourLeavesTheTextColour()
        Dim kernel = NewKernel()
        kernel.Palette.Remove("GlobalColor2")
        Assert.Equal(Color.Black.ToArgb(), NewButton(kernel).m_textFont.col.ToArgb())
    End Sub

    ''' <summary>
    ''' AUTO gives a 0 by 0 default size, so the button takes no fixed size of its own. VERY_SMALL
    ''' gives 86 by 86, and with it all four side anchors are set.
    ''' </summary>
    <Fact> Public Sub DefaultSizeAndAnchorsFollowButtonSize()
        Dim button = NewButton()
        Dim w, h As Integer
        button.m_buttonSize = OBJjQIconButton.ButtonSize.AUTO
        button.GetDefaultWH(w, h)
        Assert.Equal({0, 0}, {w, h})
        button.m_buttonSize = OBJjQIconButton.ButtonSize.VERY_SMALL
        button.GetDefaultWH(w, h)
        Assert.Equal({86, 86}, {w, h})
        Dim move, proportional, left, top, right, bottom As Boolean
        button.GetAnchorFlags(move, proportional, left, top, right, bottom)
        Assert.Equal({True, True, True, True}, {left, top, right, bottom})
    End Sub

    ''' <summary>
    ''' The options tab is forced visible and titled with the preset and object names. The actions
    ''' tab lists the two events with their captions. The position tab summarises size, the four
    ''' margins and floating. GetTabLink hands back the very object it was given.
    ''' </summary>
    <Fact> Public Sub HostTabsShowTheButton()
        Dim button = NewButton()
        Dim options As New TabOptions With {.Visible = False}
        button.SetTabOptions(options)
        Assert.Equal("Icon button: Btn1", options.Text)
        Assert.True(options.Visible)
        Dim actions As New TabActions
        button.SetTabActions(actions)
        Assert.Equal({"OnClick: Click", "OnMouseOver: Mouse over"}, actions.Items.Cast(Of String)())
        Dim position As New TabPosition
        button.SetTabPosition(position)
        Assert.Equal("w 140, h 140, margins 10 10 10 10, floating", position.Text)
        Assert.Same(options, button.GetTabLink(options))
    End Sub

    ''' <summary>
    ''' The DHTML export writes the base parameter text it is passed and nothing more, apart from
    ''' trailing whitespace.
    ''' </summary>
    <Fact> Public Sub DhtmlExportWritesTheBaseParameters()
        Dim button = NewButton()
        Assert.Equal("var Btn1 = {left: 10};", Written(Sub(fio) button.ExportToDHTML(fio, "", "var Btn1 = {left: 10};")).TrimEnd())
    End Sub

    ''' <summary>
    ''' After a ReGenerate, an AUTO button fits its snapshot: width is bitmap width plus 4, height
    ''' is bitmap height. The kernel is told of the size change for Btn1.
    ''' </summary>
    <Fact> Public Sub ReGenerateRedrawsAndFitsAnAutoButton()
        Dim button = NewButton()
        button.setButtonSize(OBJjQIconButton.ButtonSize.AUTO)
        button.m_jQueryDrawParameter.m_label = "A rather long label"
        button.ReGenerate()
        Assert.Contains("A rather long label", button.LastHTML)
        Assert.Contains(".ui-btn-up-Btn1", button.LastCSS)
        Assert.Equal(button.m_bitmap.Width + 4, button.m_objectwrp.w)
        Assert.Equal(button.m_bitmap.Height, button.m_objectwrp.h)
        Assert.Contains("Btn1", KernelOf(button).SizeChanges)
    End Sub

    ''' <summary>
    ''' CalculateSize changes the wrapper only when the size setting and snapshot call for it. The
    ''' first call, on the defaults, reports no size change.
    ''' </summary>
    <Fact> Public Sub CalculateSizeFollowsTheSnapshot()
        Dim button = NewButton()
        Dim wrapper = button.m_objectwrp
        Dim kernel = KernelOf(button)
        button.CalculateSize()
        Assert.Empty(kernel.SizeChanges)

        ' AUTO at full width takes the snapshot's 120 by 90 exactly, with no extra 4 pixels, and
        ' causes one floating placement. The repeated call with nothing changed adds no second
        ' size change.
        button.m_buttonSize = OBJjQIconButton.ButtonSize.AUTO
        wrapper.IsFullWidth = 1
        button.m_bitmap = New Bitmap(120, 90)
        button.CalculateSize()
        Assert.Equal({120, 90}, {wrapper.w, wrapper.h})
        Assert.Equal(1, kernel.FloatingPlacements)
        button.CalculateSize()
        Assert.Equal(1, kernel.SizeChanges.Count)

        ' BIG keeps the width of 140 and takes only the snapshot's height of 77.
        button.m_buttonSize = OBJjQIconButton.ButtonSize.BIG
        wrapper.w = 140
        button.m_bitmap = New Bitmap(50, 77)
        button.CalculateSize()
        Assert.Equal({140, 77}, {wrapper.w, wrapper.h})

        ' VERY_SMALL with a 10 by 10 snapshot leaves the wrapper at 140 by 77.
        button.m_buttonSize = OBJjQIconButton.ButtonSize.VERY_SMALL
        button.m_bitmap = New Bitmap(10, 10)
        button.CalculateSize()
        Assert.Equal({140, 77}, {wrapper.w, wrapper.h})
    End Sub

    ''' <summary>
    ''' Auto-sizing a SMALL button sets it to its 60 by 60 default and places it once more as
    ''' floating.
    ''' </summary>
    <Fact> Public Sub AutoSizingTakesTheDefaultSize()
        Dim button = NewButton()
        button.m_buttonSize = OBJjQIconButton.ButtonSize.SMALL
        button.SetIsAutoSizing()
        Assert.Equal({60, 60}, {button.m_objectwrp.w, button.m_objectwrp.h})
        Assert.Equal(1, KernelOf(button).FloatingPlacements)
    End Sub
End Class
