Imports ElleTo

''' <summary>The HTML and CSS exports and the icon image on the web.</summary>
Public Class ExportTests
    ''' <summary>
    ''' Builds the full markup for a configured button. The anchor's data attributes come in a fixed
    ''' order, and the branch link becomes an href with a slide transition. Italic text adds the
    ''' text-italic class, and the link adds link-enabled. The glyph div uses the class name at
    ''' fa-3x and comes before the label div.
    ''' </summary>
    <Fact> Public Sub ExportsTheButtonMarkup()
        Dim button = NewButton()
        button.m_objectwrp.Branch.Link = "page2.html"
        With button.m_jQueryDrawParameter
            .m_label = "Go"
            .m_data_icon = "arrow-r"
            .m_data_iconpos = "right"
            .m_data_iconshadow = False
            .m_data_mini = True
            .m_data_shadow = False
            .m_data_roundedcorners = False
        End With
        button.m_iconClassName = "fa-home"
        button.m_textFont.lfItalic = 1
        Assert.Equal("<span id='Btn1_Container' class=' element-container '> <span id='Btn1_Container_table'>" &
                     "<a id='Btn1' data-role=""button"" data-theme=""Btn1"" data-icon=""arrow-r"" data-iconpos=""right"" data-iconshadow=""false"" " &
                     "data-inline=""true"" data-mini=""true"" data-shadow=""false"" data-corners=""false""  href=""page2.html"" data-transition=""slide"" " &
                     "class=""action-on-element-container text-italic  link-enabled "">" &
                     "<div><i class='fa fa-home fa-3x'></i></div><div class='ui-btn-text icon-button-text'>Go</div></a></span></span>", Html(button).TrimEnd())
    End Sub

    ''' <summary>
    ''' A disabled button gets data-disabled and has no href even though a link is set. Full width
    ''' drops data-inline, and underline adds text-underline. With the default icon setting, no
    ''' data-icon attribute is written.
    ''' </summary>
    <Fact> Public Sub DisabledFullWidthButtonHasNoLinkAndIsNotInline()
        Dim button = NewButton()
        button.m_objectwrp.Branch.Link = "page2.html"
        button.m_objectwrp.IsFullWidth = 1
        button.m_disabled = True
        button.m_textFont.lfUnderline = 1
        Dim markup As String = Html(button)
        Assert.Contains("data-disabled=""true"" class=""action-on-element-container text-underline """, markup)
        Assert.DoesNotContain("href", markup)
        Assert.DoesNotContain("data-inline", markup)
        Assert.DoesNotContain("data-icon=", markup)
    End Sub

    ''' <summary>
    ''' The default button yields an empty-div placeholder. NONE yields a bare div, and so does
    ''' IMAGE while no file is set. An image file inside the web folder gets an img tag whose src is
    ''' relative to that folder: art/pic.png.
    ''' </summary>
    <Fact> Public Sub IconTypeChoosesImageGlyphOrNothing()
        Dim button = NewButton()
        Assert.Contains("<div class='empty-div'></div>", Html(button))
        button.m_iconType = OBJjQIconButton.IconType.NONE
        Assert.Contains("<div></div>", Html(button))
        button.m_iconType = OBJjQIconButton.IconType.IMAGE
        Assert.Contains("<div></div>", Html(button))
        button.m_iconImgSrc = NewImage(Path.Combine(KernelOf(button).WebPath, "art"), "pic.png")
        Assert.Contains("<div><img class='img-size-fa-3x' src='art/pic.png'></div>", Html(button))
    End Sub

    ''' <summary>
    ''' The style sheet starts with the container position. The normal state uses a solid rgba
    ''' colour with gradient fallbacks, and the pressed state uses a second colour. Text is white
    ''' with a zero shadow and Arial at 400 and 11px, clipped to the 140px width. The inner padding
    ''' is zero and the glyph takes the icon colour. The anchor is 140px high with a 9px radius, the
    ''' container uses fixed table layout, and a border-top rule comes last.
    ''' </summary>
    <Fact> Public Sub ExportsTheButtonStyle()
        Dim button = NewButton()
        Dim style As String = Css(button)
        Assert.StartsWith("#Btn1_Container{left:10px;top:10px;}.ui-btn-up-Btn1 .ui-btn-inner,", style)
        Assert.Contains("{background-color: rgba(30, 90, 160, 1.000); background-image: none; filter:progid:DXImageTransform.Microsoft.gradient(startColorstr='#FF", style)
        Assert.Contains("background-image: linear-gradient(to bottom, rgba(", style)
        Assert.Contains(".ui-btn-down-Btn1{background-color: rgba(230, 120, 20, 1.000); background-image: -ms-linear-gradient(top, rgba(", style)
        Assert.Contains("#Btn1_Container .ui-btn-text.icon-button-text{color: rgb(255, 255, 255); text-shadow: 0 0px;", style)
        Assert.Contains("font-weight: 400;", style)
        Assert.Contains("font-family: ""Arial"";", style)
        Assert.Contains("font-size: 11px !important;", style)
        Assert.Contains("width: 140px; overflow: hidden; margin: auto;", style)
        Assert.Contains("#Btn1 .ui-btn-inner{padding: 0px; }", style)
        Assert.Contains("#Btn1 i.fa{color: rgb(230, 120, 20); opacity: 1; filter: alpha(opacity=100)}", style)
        Assert.Contains("#Btn1{width: 100% !important; height: 140px;border-radius: 9px; }", style)
        Assert.Contains("#Btn1_Container{table-layout: fixed; width:140px; }", style)
        Assert.EndsWith("#Btn1 .ui-btn-inner {border-top: 0px !important;}", style.TrimEnd())
    End Sub

    ''' <summary>
    ''' A VERY_SMALL button's container takes the wrapper's 100 by 60. At full width, the container
    ''' width comes from the layout rule passed in (320px), not the wrapper's 100. An AUTO button
    ''' without rounded corners gets 10px padding and 100% height, and its container sets only the
    ''' width: no fixed layout, no overflow clipping.
    ''' </summary>
    <Fact> Public Sub StyleFollowsButtonSizeCornersAndFullWidth()
        Dim button = NewButton()
        Dim wide As String = "#Btn1{left:0px;width:320px;height:50px;}"
        button.m_objectwrp.w = 100
        button.m_objectwrp.h = 60
        button.m_buttonSize = OBJjQIconButton.ButtonSize.VERY_SMALL
        Assert.Contains("#Btn1_Container{table-layout: fixed; width:100px; height: 60px;}", Css(button))
        button.m_objectwrp.IsFullWidth = 1
        Assert.Contains("#Btn1_Container{table-layout: fixed; width:320px; height: 60px;}", Css(button, wide))
        button.m_buttonSize = OBJjQIconButton.ButtonSize.AUTO
        button.m_jQueryDrawParameter.m_data_roundedcorners = False
        Dim style As String = Css(button, wide)
        Assert.Contains("#Btn1 .ui-btn-inner{padding: 10px; }", style)
        Assert.Contains("#Btn1{width: 100% !important; height: 100%;}", style)
        Assert.Contains("#Btn1_Container {width: 320px;}", style)
        Assert.DoesNotContain("table-layout", style)
        Assert.DoesNotContain("overflow: hidden", style)
    End Sub

    ''' <summary>
    ''' With an IMAGE icon at the default icon size, the image is capped at 48px each way, and no
    ''' glyph colour rule is written.
    ''' </summary>
    <Fact> Public Sub ImageIconStyleCapsTheImage()
        Dim button = NewButton()
        button.m_iconType = OBJjQIconButton.IconType.IMAGE
        Dim style As String = Css(button)
        Assert.Contains("#Btn1 .ui-btn-inner > .ui-btn-text > div > img {max-width: 48px; max-height: 48px;}", style)
        Assert.DoesNotContain("i.fa{", style)
    End Sub

    ''' <summary>
    ''' An image under the project folder but outside the web folder is copied into the web images
    ''' folder and referenced as images/pic.png. Passing False returns the stored path untouched.
    ''' </summary>
    <Fact> Public Sub ImageOutsideTheWebsiteIsCopiedIntoIt()
        Dim button = NewButton()
        Dim kernel = KernelOf(button)
        button.m_iconImgSrc = NewImage(kernel.ProjectPath, "pic.png")
        Assert.Equal("images/pic.png", button.GetImageFilenameForHTML())
        Assert.True(File.Exists(Path.Combine(kernel.WebPath, "images", "pic.png")))
        Assert.Equal(button.m_iconImgSrc, button.GetImageFilenameForHTML(False))
    End Sub

    ''' <summary>
    ''' A non-PNG image is referenced as a PNG named from the page and the object, index_Btn1.png,
    ''' in the web images folder, and that folder is created. An internet address is returned as
    ''' stored.
    ''' </summary>
    <Fact> Public Sub OtherImagesGoToThePagePngOrStayAsStored()
        Dim button = NewButton()
        Dim kernel = KernelOf(button)
        button.m_iconImgSrc = NewImage(kernel.ProjectPath, "pic.bmp")
        Assert.Equal("images/index_Btn1.png", button.GetImageFilenameForHTML())
        Assert.True(Directory.Exists(Path.Combine(kernel.WebPath, "images")))
        button.m_iconImgSrc = "http://example.org/pic.png"
        Assert.Equal("http://example.org/pic.png", button.GetImageFilenameForHTML())
    End Sub

    ''' <summary>
    ''' PreSave brings an image kept in the web folder into the project's IMAGES folder and stores
    ''' its absolute path there.
    ''' </summary>
    <Fact> Public Sub PreSaveImportsTheImageIntoTheProject()
        Dim button = NewButton()
        Dim kernel = KernelOf(button)
        button.m_iconImgSrc = NewImage(kernel.WebPath, "pic.png")
        button.PreSave()
        Assert.Equal(Path.Combine(kernel.ProjectPath, "IMAGES", "pic.png"), button.m_iconImgSrc)
        Assert.True(File.Exists(button.m_iconImgSrc))
    End Sub
End Class
