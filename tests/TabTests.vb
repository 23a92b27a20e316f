Imports ElleTo
Imports LMHypKernelWrp11

''' <summary>The element's tab, as ShowTabElement gives it to the host.</summary>
Public Class TabTests
    ''' <summary>The host has one kernel; the tab keeps the one it was made with.</summary>
    Private Shared ReadOnly Kernel As CLMKernel = NewKernel()

    ''' <summary>
    ''' The kernel is shared by every test, so its undo, property, size and placement records are
    ''' cleared before each new button.
    ''' </summary>
    Private Shared Function Button(Optional ByVal name As String = "Btn1") As OBJjQIconButton
        Kernel.UndoEntries.Clear()
        Kernel.PropertyChanges.Clear()
        Kernel.SizeChanges.Clear()
        Kernel.FloatingPlacements = 0
        Return NewButton(Kernel, name)
    End Function

    ''' <summary>
    ''' Losing focus commits the typed label, records one undo entry and regenerates the HTML with
    ''' the new text.
    ''' </summary>
    <Fact> Public Sub TabEditsTheLabel()
        Dim b = Button()
        Dim tab = ShowTab(b)
        Part(Of TextBox)(tab, "txtRaised").Text = "Go"
        Raise(tab, "txtRaised_LostFocus", EventArgs.Empty)
        Assert.Equal("Go", b.m_jQueryDrawParameter.m_label)
        Assert.Equal({"Btn1"}, Kernel.UndoEntries)
        Assert.Contains("icon-button-text'>Go<", b.LastHTML)
    End Sub

    ''' <summary>
    ''' The tab is made once and reused. Showing it for another button repoints it to that button
    ''' and refills its fields.
    ''' </summary>
    <Fact> Public Sub TabIsMadeOncePerDllAndRefilledForEachButton()
        Dim tab = ShowTab(Button())
        Dim second = Button("Btn2")
        second.m_jQueryDrawParameter.m_label = "Two"
        Assert.Same(tab, ShowTab(second))
        Assert.Same(second, tab.m_jQButton)
        Assert.Equal("Two", Part(Of TextBox)(tab, "txtRaised").Text)
    End Sub

    ''' <summary>
    ''' Filling the tab from the button records no undo entry or property change and does not
    ''' regenerate. Text position OUTSIDE_TOP shows at index 4, and icon size 5 at index 4, so icon
    ''' sizes 1 to 5 sit at indexes 0 to 4.
    ''' </summary>
    <Fact> Public Sub FillingTheTabShowsTheButtonAndRecordsNothing()
        Dim b = Button()
        With b.m_jQueryDrawParameter
            .m_data_roundedcorners = False
            .m_data_shadow = False
            .m_data_mini = True
        End With
        b.m_iconType = OBJjQIconButton.IconType.NONE
        b.m_textPos = OBJjQIconButton.TextPosition.OUTSIDE_TOP
        b.m_iconSize = 5
        b.m_buttonSize = OBJjQIconButton.ButtonSize.SMALL
        b.m_iconClassName = "fa-star"
        Dim tab = ShowTab(b)
        Assert.Empty(Kernel.UndoEntries)
        Assert.Empty(Kernel.PropertyChanges)
        Assert.Equal("", b.LastHTML)
        Assert.True(Part(Of RadioButton)(tab, "NoneRadio").Checked)
        Assert.False(Part(Of CheckBox)(tab, "CheckRoundedCorners").Checked)
        Assert.True(Part(Of CheckBox)(tab, "CheckMini").Checked)
        Assert.Equal(4, Part(Of ComboBox)(tab, "IconPositionSelection").SelectedIndex)
        Assert.Equal(4, Part(Of ComboBox)(tab, "IconSizeSelection").SelectedIndex)
        Assert.Equal("Small", Part(Of ComboBox)(tab, "ButtonSizeSelection").SelectedItem)
        Assert.Equal("fa-star", Part(Of ComboBox)(tab, "IconSelectionComboBox").SelectedItem.Name)
    End Sub

    ''' <summary>
    ''' Enter commits the text. Escape restores the last committed label and puts the caret after
    ''' its 2 characters. Across Enter, Escape and losing focus only one undo entry is recorded.
    ''' Gaining focus reloads the box from the button.
    ''' </summary>
    <Fact> Public Sub LabelKeysCommitOrRestore()
        Dim b = Button()
        Dim tab = ShowTab(b)
        Dim box = Part(Of TextBox)(tab, "txtRaised")
        box.Text = "Go"
        Raise(tab, "txtRaised_KeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal("Go", b.m_jQueryDrawParameter.m_label)
        box.Text = "Gone"
        Raise(tab, "txtRaised_KeyUp", New KeyEventArgs(Keys.Escape))
        Assert.Equal({"Go", "Go"}, {box.Text, b.m_jQueryDrawParameter.m_label})
        Assert.Equal(2, box.SelectionStart)
        Raise(tab, "txtRaised_LostFocus", EventArgs.Empty)
        Assert.Single(Kernel.UndoEntries)
        b.m_jQueryDrawParameter.m_label = "Undone"
        Raise(tab, "txtRaised_GotFocus", EventArgs.Empty)
        Assert.Equal("Undone", box.Text)
    End Sub

    ''' <summary>
    ''' Each checkbox writes its own setting and records one undo entry, four in all, and the HTML
    ''' follows.
    ''' </summary>
    <Fact> Public Sub CheckBoxesEditTheirSetting()
        Dim b = Button()
        Dim tab = ShowTab(b)
        Part(Of CheckBox)(tab, "CheckShadow").Checked = False
        Part(Of CheckBox)(tab, "CheckMini").Checked = True
        Part(Of CheckBox)(tab, "CheckIconShadow").Checked = False
        Part(Of CheckBox)(tab, "CheckDisabled").Checked = True
        With b.m_jQueryDrawParameter
            Assert.Equal({False, True, False, True}, {.m_data_shadow, .m_data_mini, .m_data_iconshadow, b.m_disabled})
        End With
        Assert.Equal(4, Kernel.UndoEntries.Count)
        Assert.Contains("data-mini=""true"" data-shadow=""false""", b.LastHTML)
    End Sub

    ''' <summary>
    ''' Turning rounded corners on while the radius is 0 sets it to 9. The number box then sets 20.
    ''' Together these record three undo entries and two floating placements, and the CSS carries
    ''' the 20px radius.
    ''' </summary>
    <Fact> Public Sub CornersAndRadiusEditTheShape()
        Dim b = Button()
        b.m_jQueryDrawParameter.m_data_roundedcorners = False
        b.m_jQueryDrawParameter.m_border_radius = 0
        Dim tab = ShowTab(b)
        Part(Of CheckBox)(tab, "CheckRoundedCorners").Checked = True
        Assert.True(b.m_jQueryDrawParameter.m_data_roundedcorners)
        Assert.Equal(9, b.m_jQueryDrawParameter.m_border_radius)
        Part(Of NumericUpDown)(tab, "BorderRadiusNumericUpDown").Value = 20
        Assert.Equal(20, b.m_jQueryDrawParameter.m_border_radius)
        Assert.Equal(3, Kernel.UndoEntries.Count)
        Assert.Equal(2, Kernel.FloatingPlacements)
        Assert.Contains("border-radius: 20px;", b.LastCSS)
    End Sub

    ''' <summary>
    ''' Icon size index 0 stores size 1. Choosing Normal resizes to 86, sets icon size 2 and moves
    ''' the icon list to index 1, with one floating placement. Choosing Custom afterwards keeps the
    ''' width of 86.
    ''' </summary>
    <Fact> Public Sub ListsEditTheirSetting()
        Dim b = Button()
        Dim tab = ShowTab(b)
        Dim icons = Part(Of ComboBox)(tab, "IconSelectionComboBox")
        icons.SelectedItem = icons.Items.Cast(Of Object)().First(Function(i) i.Name = "fa-star")
        Assert.Equal("fa-star", b.m_iconClassName)
        Part(Of ComboBox)(tab, "IconSizeSelection").SelectedIndex = 0
        Assert.Equal(1, b.m_iconSize)
        Part(Of ComboBox)(tab, "ButtonSizeSelection").SelectedItem = "Normal"
        Assert.Equal({OBJjQIconButton.ButtonSize.NORMAL, 86, 2}, {b.m_buttonSize, b.m_objectwrp.w, b.m_iconSize})
        Assert.Equal(1, Part(Of ComboBox)(tab, "IconSizeSelection").SelectedIndex)
        Assert.Equal(1, Kernel.FloatingPlacements)
        Assert.Contains("fa-star fa-2x", b.LastHTML)
        Part(Of ComboBox)(tab, "ButtonSizeSelection").SelectedItem = "Custom"
        Assert.Equal({OBJjQIconButton.ButtonSize.CUSTOM, 86}, {b.m_buttonSize, b.m_objectwrp.w})
    End Sub

    ''' <summary>
    ''' By index: 2 puts the text inside the anchor before the icon, 4 puts it before the anchor, 3
    ''' after the anchor, 0 drops it, and 1 puts it inside the anchor after the icon.
    ''' </summary>
    <Fact> Public Sub TextPositionListPlacesTheText()
        Dim b = Button()
        b.m_jQueryDrawParameter.m_label = "Go"
        Dim tab = ShowTab(b)
        Dim list = Part(Of ComboBox)(tab, "IconPositionSelection")
        Const text As String = "<div class='ui-btn-text icon-button-text'>Go</div>"
        list.SelectedIndex = 2
        Assert.Contains(""">" & text & "<div><i", b.LastHTML)
        list.SelectedIndex = 4
        Assert.Contains("_table'>" & text & "<a ", b.LastHTML)
        list.SelectedIndex = 3
        Assert.Contains("</a>" & text & "</span>", b.LastHTML)
        list.SelectedIndex = 0
        Assert.DoesNotContain("Go", b.LastHTML)
        list.SelectedIndex = 1
        Assert.Contains("</div>" & text & "</a>", b.LastHTML)
    End Sub

    ''' <summary>
    ''' Index 4 stores icon size 5, which caps an image icon at 80px instead of the default 48px.
    ''' </summary>
    <Fact> Public Sub VeryBigIconSizeSizesTheImage()
        Dim b = Button()
        b.m_iconType = OBJjQIconButton.IconType.IMAGE
        Dim tab = ShowTab(b)
        Part(Of ComboBox)(tab, "IconSizeSelection").SelectedIndex = 4
        Assert.Equal(5, b.m_iconSize)
        Assert.Contains("img {max-width: 80px; max-height: 80px;}", Css(b))
    End Sub

    ''' <summary>
    ''' Each host chooser writes its own setting and records one undo entry, four in all.
    ''' GlobalColor1 as the style gives a background of (240, 240, 240), and GlobalColor2 for the
    ''' icon gives a glyph colour of (30, 90, 160).
    ''' </summary>
    <Fact> Public Sub HostChoosersEditTheirSetting()
        Dim b = Button()
        Dim tab = ShowTab(b)
        Pick(tab.UCStyleCSS1, "GlobalColor1")
        Pick(tab.IconColorSelection, "GlobalColor2")
        Pick(Part(Of Control)(tab, "UCjQueryIcon"), "star")
        Pick(Part(Of Control)(tab, "UCjQueryIconPos"), "bottom")
        Assert.Equal({"GlobalColor1", "GlobalColor2"}, {b.m_Color, b.m_iconColor})
        Assert.Equal(4, Kernel.UndoEntries.Count)
        Assert.Contains("data-icon=""star"" data-iconpos=""bottom""", b.LastHTML)
        Assert.Contains("{background-color: rgba(240, 240, 240, 1.000); ", b.LastCSS)
        Assert.Contains("i.fa{color: rgb(30, 90, 160)", b.LastCSS)
    End Sub

    ''' <summary>
    ''' NONE drops the icon. Choosing IMAGE while the picker is cancelled still switches to IMAGE,
    ''' with an empty path. LIBRARY returns to ICON. These three switches record three undo entries.
    ''' Choosing IMAGE with a file answered stores that path and writes an img tag.
    ''' </summary>
    <Fact> Public Sub IconTypeRadiosSwitchTheIcon()
        Dim b = Button()
        Dim tab = ShowTab(b)
        Part(Of RadioButton)(tab, "NoneRadio").Checked = True
        Assert.Equal(OBJjQIconButton.IconType.NONE, b.m_iconType)
        Assert.Contains("<div></div>", b.LastHTML)
        Answering(Nothing, Sub() Part(Of RadioButton)(tab, "ImageRadio").Checked = True)
        Assert.Equal({OBJjQIconButton.IconType.IMAGE, ""}, {b.m_iconType, b.m_iconImgSrc})
        Part(Of RadioButton)(tab, "LibraryRadio").Checked = True
        Assert.Equal(OBJjQIconButton.IconType.ICON, b.m_iconType)
        Assert.Equal(3, Kernel.UndoEntries.Count)
        Dim image As String = NewImage(Kernel.ProjectPath, "pic.png")
        Answering(image, Sub() Part(Of RadioButton)(tab, "ImageRadio").Checked = True)
        Assert.Equal(image, b.m_iconImgSrc)
        Assert.Contains("<img class='img-size-fa-3x' src='", b.LastHTML)
    End Sub

    ''' <summary>
    ''' Picking the same file, or cancelling, records nothing. A different file updates both the
    ''' button and the filename box, with one undo entry.
    ''' </summary>
    <Fact> Public Sub FilePickerChangesTheImageOnlyWhenAnotherIsChosen()
        Dim b = Button()
        Dim first As String = NewImage(Kernel.ProjectPath, "first.png")
        b.m_iconType = OBJjQIconButton.IconType.IMAGE
        b.m_iconImgSrc = first
        Dim tab = ShowTab(b)
        Answering(first, Sub() Raise(tab, "butFNSelUp_Click", EventArgs.Empty))
        Answering(Nothing, Sub() Raise(tab, "butFNSelUp_Click", EventArgs.Empty))
        Assert.Empty(Kernel.UndoEntries)
        Dim second As String = NewImage(Kernel.ProjectPath, "second.png")
        Answering(second, Sub() Raise(tab, "butFNSelUp_Click", EventArgs.Empty))
        Assert.Equal({second, second}, {b.m_iconImgSrc, Part(Of TextBox)(tab, "txtFilename").Text})
        Assert.Single(Kernel.UndoEntries)
    End Sub

    ''' <summary>
    ''' The font string gives face, height, weight, italic, underline and colour. FF112233 becomes
    ''' rgb(17, 34, 51), weight 700 is written as is, and italic 1 adds the text-italic class.
    ''' </summary>
    <Fact> Public Sub FontChooserSetsTheTextFont()
        Dim b = Button()
        Dim tab = ShowTab(b)
        Answering("Verdana -14 700 1 0 FF112233", Sub() Raise(tab, "ButPrjH1_Click", EventArgs.Empty))
        Assert.Equal("Verdana", b.m_textFont.lfFaceName)
        Assert.Contains("color: rgb(17, 34, 51);", b.LastCSS)
        Assert.Contains("font-weight: 700;", b.LastCSS)
        Assert.Contains("font-family: ""Verdana"";", b.LastCSS)
        Assert.Contains("text-italic", b.LastHTML)
    End Sub
End Class
