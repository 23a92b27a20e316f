Imports ElleTo

''' <summary>Save, Load and CopyFrom.</summary>
Public Class SaveLoadTests
    ''' <summary>
    ''' Sets every saved setting away from its default. The image goes under the project's IMAGES
    ''' folder, and the size is set last so its dimensions apply.
    ''' </summary>
    Private Shared Function Configured() As OBJjQIconButton
        Dim button = NewButton()
        With button.m_jQueryDrawParameter
            .m_label = "Go"
            .m_data_icon = "home"
            .m_data_iconpos = "top"
            .m_data_mini = True
            .m_data_iconshadow = False
            .m_data_shadow = False
            .m_border_radius = 20
        End With
        button.m_disabled = True
        button.m_Color = "GlobalColor1"
        button.m_textFont.fontcolorStr = "Times~New~Roman -14 700 1 1 FF102030"
        button.m_iconColor = "GlobalColor2"
        button.m_iconClassName = "fa-star"
        button.m_textPos = OBJjQIconButton.TextPosition.OUTSIDE_TOP
        button.m_iconType = OBJjQIconButton.IconType.IMAGE
        button.m_iconImgSrc = NewImage(Path.Combine(KernelOf(button).ProjectPath, "IMAGES"), "pic.png")
        button.setButtonSize(OBJjQIconButton.ButtonSize.VERY_BIG)
        Return button
    End Function

    ''' <summary>
    ''' The file has one setting per line: label, icon, icon position, colour, a flags line whose
    ''' seventh number is the radius 20, font string, icon colour, class name, text position and
    ''' icon type by name, the image path relative to the project, then two numbers, the last being
    ''' the button size. Loading restores the absolute image path and gives identical HTML and CSS.
    ''' The width is copied first so both exports match, and no file is reported missing.
    ''' </summary>
    <Fact> Public Sub SaveAndLoadRoundTripEverySetting()
        Dim saved = Configured()
        Dim file As String = SaveFile(saved)
        Assert.Equal({"Go", "home", "top", "GlobalColor1", "0 1 0 0 1 1 20 ", "Times~New~Roman -14 700 1 1 FF102030", "GlobalColor2", "fa-star", "OUTSIDE_TOP", "IMAGE", Path.Combine("IMAGES", "pic.png"), "4", "5"}, IO.File.ReadAllLines(file))
        Dim loaded = NewButton(KernelOf(saved))
        loaded.m_objectwrp.w = saved.m_objectwrp.w
        Assert.True(LoadFile(loaded, file))
        Assert.Equal(saved.m_iconImgSrc, loaded.m_iconImgSrc)
        Assert.Equal(Html(saved), Html(loaded))
        Assert.Equal(Css(saved), Css(loaded))
        Assert.Empty(KernelOf(saved).MissingFiles)
    End Sub

    <Fact> Public Sub EmptyTextsAreSavedAsNullAndLoadEmpty()
        Dim button = NewButton()
        button.m_iconClassName = "NULL"
        Dim lines As String() = IO.File.ReadAllLines(SaveFile(button))
        Assert.Equal({"NULL", "NULL", "NULL"}, {lines(0), lines(7), lines(10)})
        button.m_jQueryDrawParameter.m_label = "Go"
        button.m_iconImgSrc = "x.png"
        Assert.True(LoadFile(button, SaveFile(NewButton())))
        Assert.Equal({"", "fa-user", ""}, {button.m_jQueryDrawParameter.m_label, button.m_iconClassName, button.m_iconImgSrc})
    End Sub

    ''' <summary>
    ''' Writes the given lines to a fresh temp file and loads the button from it.
    ''' </summary>
    Private Shared Function LoadLines(ByVal button As OBJjQIconButton, ByVal ParamArray lines As String()) As Boolean
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllLines(file, lines)
        Return LoadFile(button, file)
    End Function

    ''' <summary>
    ''' Older files load too. An icon type line of True means IMAGE and False means ICON. A
    ''' six-number flags line leaves the radius at its 9. With the second flags line, which carries
    ''' 15, the radius loads as 0. A last line of 1 selects AUTO.
    ''' </summary>
    <Fact> Public Sub LegacyFilesLoad()
        Dim button = NewButton()
        Assert.True(LoadLines(button, "Go", "None", "left", "GlobalColor2", "0 0 1 1 1 0", "Arial -11 400 0 0 FF000000", "GlobalRollover", "fa-user", "INSIDE_TOP", "True", "NULL", "2", "4"))
        Assert.Equal(OBJjQIconButton.IconType.IMAGE, button.m_iconType)
        Assert.Equal(9, button.m_jQueryDrawParameter.m_border_radius)
        Assert.True(LoadLines(button, "Go", "None", "left", "GlobalColor2", "0 0 1 1 0 0 15 ", "Arial -11 400 0 0 FF000000", "GlobalRollover", "fa-user", "NO_TEXT", "False", "NULL", "2", "1"))
        Assert.Equal(OBJjQIconButton.IconType.ICON, button.m_iconType)
        Assert.Equal(0, button.m_jQueryDrawParameter.m_border_radius)
        Assert.Equal(OBJjQIconButton.ButtonSize.AUTO, CType(button.m_buttonSize, OBJjQIconButton.ButtonSize))
    End Sub

    ''' <summary>
    ''' A missing image still loads. Its path is resolved against the project folder and reported to
    ''' the kernel as missing.
    ''' </summary>
    <Fact> Public Sub MissingImageIsReported()
        Dim button = NewButton()
        Assert.True(LoadLines(button, "Go", "None", "left", "GlobalColor2", "0 0 1 1 1 0 9 ", "Arial -11 400 0 0 FF000000", "GlobalRollover", "fa-user", "INSIDE_TOP", "IMAGE", Path.Combine("IMAGES", "gone.png"), "2", "4"))
        Dim expected As String = Path.Combine(KernelOf(button).ProjectPath, "IMAGES", "gone.png")
        Assert.Equal(expected, button.m_iconImgSrc)
        Assert.Equal({expected}, KernelOf(button).MissingFiles)
    End Sub

    ''' <summary>
    ''' An unknown text position, a non-numeric size or a truncated file makes Load return False.
    ''' </summary>
    <Fact> Public Sub BadDataFailsTheLoad()
        Dim button = NewButton()
        Assert.False(LoadLines(button, "Go", "None", "left", "GlobalColor2", "0 0 1 1 1 0 9 ", "Arial -11 400 0 0 FF000000", "GlobalRollover", "fa-user", "SIDEWAYS", "IMAGE", "NULL", "2", "4"))
        Assert.False(LoadLines(button, "Go", "None", "left", "GlobalColor2", "0 0 1 1 1 0 9 ", "Arial -11 400 0 0 FF000000", "GlobalRollover", "fa-user", "INSIDE_TOP", "IMAGE", "NULL", "big", "4"))
        Assert.False(LoadLines(button, "Go", "None", "left", "GlobalColor2", "0 0"))
        Assert.False(LoadLines(button, "Go", "None"))
    End Sub

    ''' <summary>
    ''' CopyFrom carries every setting across, including the radius of 20. The copy's HTML and CSS
    ''' match the original once the name is swapped; the copy's CSS is given its own layout rule.
    ''' </summary>
    <Fact> Public Sub CopyTakesEverySetting()
        Dim original = Configured()
        Dim copy = NewButton(KernelOf(original), "Btn2")
        copy.m_objectwrp.w = original.m_objectwrp.w
        copy.CopyFrom(original)
        Assert.Equal(Html(original), Html(copy).Replace("Btn2", "Btn1"))
        Assert.Equal(Css(original), Css(copy, "#Btn2{left:10px;top:10px;width:140px;height:140px;}").Replace("Btn2", "Btn1"))
        Assert.Contains("border-radius: 20px;", Css(copy))
    End Sub
End Class
