Imports LMWebCreatorKernelRes11
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Xml.XPath
Imports System.Drawing
Imports LMWebCreatorCommon
Imports LMUtilRes11
Imports LMHypKernelWrp11
Imports KernFileIO
Imports KernelManageObject


REM ------------------------------------------------------------
REM Init must be done first
REM ------------------------------------------------------------
''' <summary>
''' Icon button element. Its settings round-trip through Save and Load, it sizes itself from
''' ButtonSize, and its exported ids and theme classes all derive from ObjectName.
''' </summary>
Public Class OBJjQIconButton
    Inherits CLMManageObjectSnap
    Public m_ResMan As Resources.ResourceManager = New Resources.ResourceManager("ElleTo.strings", Me.GetType().Assembly)

    'CONSTANTES
    Private m_vbh As New VBHelpers
    ''' <summary>
    ''' This is a palette colour name, not a colour value. It drives the button gradient and, in
    ''' Init, the text contrast.
    ''' </summary>
    Public m_Color As String = "GlobalColor2"
    Public m_textFont As CLogFont = New CLogFont("Arial", -11, 400)

    ''' <summary>
    ''' TextPosition is saved by member name and read back with Enum.Parse, so renaming a member
    ''' makes older projects fail to load. Its members follow the tab's text-position list,
    ''' whose index is stored here.
    ''' </summary>
    Public Enum TextPosition
        NO_TEXT
        INSIDE_BOTTOM
        INSIDE_TOP
        OUTSIDE_BOTTOM
        OUTSIDE_TOP
    End Enum
    ''' <summary>
    ''' Saved by member name. Load first maps the strings "True" to IMAGE and "False" to ICON, then
    ''' tries Enum.Parse.
    ''' </summary>
    Public Enum IconType
        IMAGE
        ICON
        NONE
    End Enum
    ''' <summary>
    ''' m_iconSize is saved as this number and written into the Font Awesome class, so 3 gives
    ''' "fa-3x" and "img-size-fa-3x". It also keys iconImgWidths, so member order is part of both
    ''' the file format and the exported markup.
    ''' </summary>
    Public Enum IconSize
        VERY_SMALL = 1
        SMALL
        NORMAL
        BIG
        VERY_BIG
    End Enum
    ''' <summary>
    ''' m_buttonSize is an Integer, so Save writes the number ("4", not "BIG"), and setButtonSize
    ''' derives the icon size from it. Reordering or inserting members changes what stored projects
    ''' load as and breaks that mapping.
    ''' </summary>
    Public Enum ButtonSize
        VERY_SMALL
        AUTO
        SMALL
        NORMAL
        BIG
        VERY_BIG
        CUSTOM = VERY_SMALL
    End Enum

    ''' <summary>
    ''' No table has an AUTO key. Every caller checks for AUTO first, because a missing key throws
    ''' KeyNotFoundException.
    ''' </summary>
    Private buttonWidths As New Dictionary(Of ButtonSize, Integer)
    Private buttonHeights As New Dictionary(Of ButtonSize, Integer)
    Private iconImgWidths As New Dictionary(Of IconSize, Integer)


    ''' <summary>
    ''' Overridden. Instantiates constants and compulsary attributes of HTML5 buttons
    ''' </summary>
    ''' <param name="objet">The button "drawable" object</param>
    ''' 
    Public Overrides Sub Init(ByVal objet As Object)
        MyBase.Init(objet)
        m_netcomclass = New jQIconButtonPropertyClass(m_objectwrp, Me)

        SupportsApparition = True
        SupportsFrame = True

        m_objectwrp.IsCanBeParent = False
        m_objectwrp.floating = 1

        REM by default set margin at 10
        m_objectwrp.margin_top = 10
        m_objectwrp.margin_bottom = 10
        m_objectwrp.margin_left = 10
        m_objectwrp.margin_right = 10
        m_objectwrp.IsFullWidth = 0

        ' Dictionary.Add throws on a duplicate key, so Init must run only once per instance.
        buttonWidths.Add(ButtonSize.VERY_SMALL, 44)
        buttonWidths.Add(ButtonSize.SMALL, 60)
        buttonWidths.Add(ButtonSize.NORMAL, 86)
        buttonWidths.Add(ButtonSize.BIG, 140)
        buttonWidths.Add(ButtonSize.VERY_BIG, 220)

        buttonHeights.Add(ButtonSize.VERY_SMALL, 44)
        buttonHeights.Add(ButtonSize.SMALL, 60)
        buttonHeights.Add(ButtonSize.NORMAL, 86)
        buttonHeights.Add(ButtonSize.BIG, 140)
        buttonHeights.Add(ButtonSize.VERY_BIG, 220)


        iconImgWidths.Add(IconSize.VERY_SMALL, 16)
        iconImgWidths.Add(IconSize.SMALL, 32)
        iconImgWidths.Add(IconSize.NORMAL, 48)
        iconImgWidths.Add(IconSize.BIG, 64)
        iconImgWidths.Add(IconSize.VERY_BIG, 80)


        REM get the color from the color palette    	global
        Dim RGB_A2 As Double
        Dim RGB_R2 As Integer, RGB_G2 As Integer, RGB_B2 As Integer, L2 As Integer

        ' Only R, G and B of the palette colour are used here. If the palette call throws, the
        ' exception is swallowed and m_textFont.col keeps its previous value.
        Try
            m_kernel.FindColorInPalette(m_Color, RGB_A2, RGB_R2, RGB_G2, RGB_B2, L2, -1)
            ' And binds tighter than Or, so the text turns black when at least two of R, G and B
            ' exceed 127, and white otherwise. For example (200, 200, 40) gives black text and
            ' (200, 40, 40) gives white.
            If ((RGB_R2 > &H7F) And (RGB_G2 > &H7F) Or (RGB_G2 > &H7F) And (RGB_B2 > &H7F) Or (RGB_B2 > &H7F) And (RGB_R2 > &H7F)) Then
                m_textFont.col = Color.FromArgb(255, 0, 0, 0)
            Else
                m_textFont.col = Color.FromArgb(255, 255, 255, 255)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The object name.
    ''' </summary>
    ''' <value>The object name</value>
    ''' <returns>The object name</returns>
    ''' 
    Public Overrides ReadOnly Property ObjectName As String
        Get
            ' Without a wrapper the name is empty, and so is every id and selector built from it.
            If (m_objectwrp Is Nothing) Then
                Return ""
            Else
                Return m_objectwrp.objectname
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get the object wrapper. This is a hack because we can't use the variable m_objectwrap of the parent class from the designer.
    ''' </summary>
    ''' <value>The object wrapper</value>
    ''' <returns>The object wrapper</returns>
    ''' 
    Public Overloads ReadOnly Property m_objectwrp() As CLMObject
        Get
            Return MyBase.m_privateobjectwrp
        End Get
    End Property

    Public Function getTextHTMLValue(Optional ByVal emptyText As Boolean = False)
        Dim text As String = m_jQueryDrawParameter.m_label
        Dim txtPlaceholder As String = "<div class='empty-div'></div>"
        ' An empty label always yields the placeholder div, even when emptyText is set. emptyText
        ' only blanks a non-empty label and keeps its text container.
        If (text <> "") Then
            If (emptyText = True) Then
                text = ""
            End If
            txtPlaceholder = "<div class='ui-btn-text icon-button-text'>" & text & "</div>"
        End If
        Return txtPlaceholder
    End Function

    ''' <summary>
    ''' Build HTML string for jQuery.
    ''' </summary>
    ''' <param name="rgbString">Optional parameter. Empty when the image is exported for the web.</param>
    ''' <returns>The text built with the HTML line</returns>
    ''' 
    Protected Overrides Function BuildHTMLString(Optional ByVal rgbString As String = "") As String

        Dim classText As String = ""
        Dim dataCode As String = "id='" & ObjectName & "' "

        dataCode = dataCode + "data-role=""button"" "
        ' jQuery Mobile turns data-theme into classes such as ui-btn-up-<ObjectName>.
        ' BuildCSSString targets exactly those classes and this id, so both must stay equal to
        ' ObjectName.
        dataCode = dataCode + "data-theme=""" & ObjectName & """ "

        ' "None" means no jQuery Mobile icon; the Font Awesome icon or image below is set
        ' separately.
        If (m_jQueryDrawParameter.m_data_icon <> "None") Then
            dataCode = dataCode + "data-icon=""" & m_jQueryDrawParameter.m_data_icon & """ "
            dataCode = dataCode + "data-iconpos=""" & m_jQueryDrawParameter.m_data_iconpos & """ "
            If (Not m_jQueryDrawParameter.m_data_iconshadow) Then
                dataCode = dataCode + "data-iconshadow=""false"" "
            End If
        End If
        If (m_objectwrp.IsFullWidth = 0) Then
            dataCode = dataCode + "data-inline=""true"" "
        End If
        If (m_jQueryDrawParameter.m_data_mini) Then
            dataCode = dataCode + "data-mini=""true"" "
        End If
        If (Not m_jQueryDrawParameter.m_data_shadow) Then
            dataCode = dataCode + "data-shadow=""false"" "
        End If
        If (Not m_jQueryDrawParameter.m_data_roundedcorners) Then
            dataCode = dataCode + "data-corners=""false"" "
        End If
        If (m_disabled = True) Then
            dataCode = dataCode + "data-disabled=""true"" "
        End If
        ' The class attribute is opened here and closed by the quote added after the optional link
        ' class.
        classText = "class=""action-on-element-container"
        If (m_textFont.lfItalic = 1) Then
            classText = classText + " text-italic "
        End If
        If (m_textFont.lfUnderline = 1) Then
            classText = classText + " text-underline "
        End If

        Dim btnBranch As CLMBranch = Nothing
        m_objectwrp.GetBranch(0, btnBranch)

        If (btnBranch.IsBranchingSomewhere()) Then
            ' A disabled button gets no href and no transition, even when a branch is set.
            If (Not m_disabled) Then
                Dim link As String = btnBranch.GetLinkToForjQuery()
                dataCode = dataCode + " href=""" & link & """ data-transition=""" & btnBranch.jQEffect & """ "
                classText = classText + " link-enabled "
            End If
        End If

        classText = classText + """"
        dataCode = dataCode + classText


        Dim imgString As String = "<div>"

        If (m_iconType = IconType.IMAGE) Then
            If (m_iconImgSrc <> "") Then
                ' An empty rgbString means web export, so the image path is resolved for the
                ' website instead of being returned as stored.
                imgString = imgString + "<img class='img-size-fa-" & m_iconSize & "x' src='" & GetImageFilenameForHTML(rgbString = "") & "'>"
            End If
        ElseIf (m_iconType = IconType.ICON) Then
            imgString = imgString + "<i class='fa " & m_iconClassName & " fa-" & m_iconSize & "x'></i>"
        End If
        imgString = imgString + "</div>"


        Dim text As String = getTextHTMLValue()

        Dim finalText = "<a " & dataCode & ">" ' ui-link
        If (m_textPos = TextPosition.INSIDE_TOP) Then
            finalText = finalText + text 'addText
        End If
        finalText = finalText + imgString
        If (m_textPos = TextPosition.INSIDE_BOTTOM) Then
            finalText = finalText + text 'addText
        End If
        finalText = finalText + "</a>"

        ' ExportCSSObject retargets the positioning rule to the _Container id, and BuildCSSString
        ' sizes both spans. Keep these suffixes in step with those selectors.
        Dim strFrameStart As String = "<span id='" & ObjectName & "_Container' class=' element-container '> <span id='" & ObjectName & "_Container_table'>"
        Dim strFrameEnd As String = "</span></span>"

        ' The OUTSIDE positions put the text next to the anchor inside the container spans. The
        ' INSIDE positions were already placed within the anchor, and the image block is always
        ' inside it.
        If (m_textPos = TextPosition.OUTSIDE_TOP) Then
            finalText = strFrameStart + text + finalText + strFrameEnd
        ElseIf (m_textPos = TextPosition.OUTSIDE_BOTTOM) Then
            finalText = strFrameStart + finalText + text + strFrameEnd
        Else
            finalText = strFrameStart + finalText + strFrameEnd
        End If


        Return finalText
    End Function

    ''' <summary>
    ''' Overridden. Load the parameter from a streamed file.
    ''' </summary>
    ''' <param name="fio">The file pointer.</param>
    ''' <returns>True</returns>
    ''' 
    Public Overrides Function Load(fio As KernFileIO.KernFileIO) As Boolean
        ' Fields must be read in exactly the order Save writes them. Any exception makes Load
        ' return False; fields read up to that point keep their new values and the rest are
        ' unchanged.
        Dim S As String = ""
        Try
            REM inspired by loading procedure in jQDate in LMCTLOB zone

            fio.LoadStringW(m_jQueryDrawParameter.m_label)
            REM special case because of empty string detection at the loading bottom (problem detection never ending box)
            If (m_jQueryDrawParameter.m_label = "NULL") Then
                m_jQueryDrawParameter.m_label = ""
            End If

            fio.LoadStringW(m_jQueryDrawParameter.m_data_icon)
            fio.LoadStringW(m_jQueryDrawParameter.m_data_iconpos)

            fio.LoadStringW(m_Color)

            fio.LoadStringW(S)

            ' Save writes a constant first token, then five flags as 0 or 1, then the radius and a
            ' trailing space, for example "0 1 1 0 1 0 9 ". The first token is ignored, and each
            ' flag converts from "0" or "1" to Boolean.
            Dim allChecks As String() = S.Split(" "c)
            Dim tmpOldVal As Boolean = allChecks(0) 'split needed for legacy project  (otherwise conversion error)
            m_jQueryDrawParameter.m_data_mini = allChecks(1)
            m_jQueryDrawParameter.m_data_iconshadow = allChecks(2)
            m_jQueryDrawParameter.m_data_shadow = allChecks(3)
            m_jQueryDrawParameter.m_data_roundedcorners = allChecks(4)
            m_disabled = allChecks(5)
            ' The radius is read from the seventh token only when corners are on. Data without
            ' that token gets 9 px, and corners off always yields 0.
            If (m_jQueryDrawParameter.m_data_roundedcorners) Then
                If (allChecks.Length >= 7) Then
                    m_jQueryDrawParameter.m_border_radius = Integer.Parse(allChecks(6))
                Else
                    m_jQueryDrawParameter.m_border_radius = 9
                End If
            Else
                m_jQueryDrawParameter.m_border_radius = 0
            End If

            fio.LoadStringW(m_textFont.fontcolorStr)

            fio.LoadStringW(m_iconColor)

            fio.LoadStringW(m_iconClassName)
            If (m_iconClassName = "NULL") Then
                m_iconClassName = "" 'special case because of empty string detection at the loading bottom (problem detection never ending box)
            End If

            fio.LoadStringW(S)
            m_textPos = [Enum].Parse(GetType(TextPosition), S)

            fio.LoadStringW(S)
            If (S = "True") Then 'managed legacy project, which had IMAGE defined as string
                m_iconType = IconType.IMAGE
            ElseIf (S = "False") Then 'managed legacy project, which had ICON defined as string
                m_iconType = IconType.ICON
            Else
                m_iconType = [Enum].Parse(GetType(IconType), S)
            End If

            fio.LoadStringW(m_iconImgSrc)

            If (m_iconImgSrc = "NULL") Then
                m_iconImgSrc = "" 'special case because of empty string detection at the loading bottom
            Else
                ' Image paths are stored relative to the project and made absolute here, before
                ' the existence check.
                m_iconImgSrc = m_kernel.FileToAbsolutePath(m_iconImgSrc)
                m_kernel.CheckFile(m_iconImgSrc, -1, 0, m_kernel.GetCurrentPageFilename(), ObjectName, "IMAGE:Load - filename not found")
            End If

            fio.LoadStringW(S)
            ' The stored text converts implicitly to Integer, and a non-numeric value throws,
            ' which fails the load.
            m_iconSize = S

            fio.LoadStringW(S)
            ' Enum.Parse accepts the numeric string Save writes, so "4" becomes BIG.
            m_buttonSize = [Enum].Parse(GetType(ButtonSize), S)

        Catch ex As Exception
            Load = False
            Exit Function
        End Try
        Return True
    End Function



    ''' <summary>
    ''' Mark the beginning of the file
    ''' </summary>
    ''' <returns>The marker</returns>
    ''' 
    Public Overrides Function SetPageMarkerTag() As String
        Return "jQButton {"
    End Function

    ''' <summary>
    ''' Save the parameters to a stream file.
    ''' </summary>
    ''' <param name="fio">The file pointer.</param>
    ''' <returns>True</returns>
    ''' 
    Public Overrides Function Save(fio As KernFileIO.KernFileIO) As Boolean

        REM to avoid losing JS label
        If (m_jQueryDrawParameter.m_label Is Nothing) Then
            ' Load maps NULL back to an empty string, so both Nothing and "" round-trip as empty.
            ' A label that is literally NULL also loads as empty.
            fio.WriteString("NULL")
        ElseIf (m_jQueryDrawParameter.m_label = "") Then
            fio.WriteString("NULL") 'store a non blank value as a token for the Load method
        Else
            fio.WriteString(m_jQueryDrawParameter.m_label)
        End If

        fio.WriteString(m_jQueryDrawParameter.m_data_icon)
        fio.WriteString(m_jQueryDrawParameter.m_data_iconpos)

        If (m_Color Is Nothing) Then
            fio.WriteString("NULL")
        Else
            fio.WriteString(m_Color)
        End If

        ' CInt(True) is -1 in VB, hence the negation to write 1. Load depends on this token order.
        fio.WriteString("0 " & -CInt(m_jQueryDrawParameter.m_data_mini) & " " & -CInt(m_jQueryDrawParameter.m_data_iconshadow) & " " & -CInt(m_jQueryDrawParameter.m_data_shadow) & " " & -CInt(m_jQueryDrawParameter.m_data_roundedcorners) & " " & -CInt(m_disabled) & " " & m_jQueryDrawParameter.m_border_radius & " ")

        fio.WriteString(m_textFont.fontcolorStr)

        fio.WriteString(m_iconColor)

        fio.WriteString(m_iconClassName)


        fio.WriteString(m_textPos.ToString())
        fio.WriteString(m_iconType.ToString())

        If (m_iconImgSrc = "") Then
            fio.WriteString("NULL")
        Else
            fio.WriteString(m_kernel.FileToRelatifPath(m_iconImgSrc))
        End If

        fio.WriteString(m_iconSize)
        fio.WriteString(m_buttonSize.ToString())

        Return True
    End Function

    ''' <summary>
    ''' Overridden. Write the positioning CSS of the container followed by the CSS of the button.
    ''' </summary>
    ''' <param name="fio">The file pointer</param>
    ''' <param name="strCSSObj"> CSS parameter for positionning element</param>
    ''' <param name="strCSSFrame"> CSS parameter for positionning frame if element is encapsulated in it</param>
    ''' <param name="userid"></param>
    ''' <param name="zindex">Layer index</param>
    ''' <param name="visible">True if element is visible</param>
    ''' <param name="x">x position</param>
    ''' <param name="y">y position</param>
    ''' <param name="w">width</param>
    ''' <param name="h">height</param>
    Public Overrides Function ExportCSSObject(fio As KernFileIO.KernFileIO, strCSSObj As String, strCSSFrame As String, userid As String, zindex As Integer, visible As Boolean, x As Integer, y As Integer, w As Integer, h As Integer) As Boolean
        Dim fullWidthVal As String = "100%"
        ' fullWidthVal is used only when IsFullWidth is 1. It then carries the width taken from
        ' the positioning CSS, which is removed from that rule below.
        If (m_objectwrp.IsFullWidth <> 0) Then
            fullWidthVal = getCSSValFromStrCSSObj(strCSSObj, "width") 'resp: fullWidth space min
        End If

        'remove height and width position
        Dim cssParameters As Dictionary(Of String, String) = New Dictionary(Of String, String)
        cssParameters.Add("height", Nothing)
        cssParameters.Add("width", Nothing)
        strCSSObj = updateStrCSSObj(strCSSObj, cssParameters, Nothing)
        
        'change selector to add a _Container at the end (for positionning only container of button)
        strCSSObj = strCSSObj.Replace("{", "_Container{")

        fio.WriteString(strCSSObj & BuildCSSString(fullWidthVal))
        Return False
    End Function

    ''' <summary>
    ''' Overridden. From the object parameters, build the text for cascading style sheet.
    ''' </summary>
    ''' <param name="fullWidthVal">Optional parameter. As the drawable size, it is forced.</param>
    ''' <returns>The text to be inserted in HTML file.</returns>
    ''' 
    Protected Overrides Function BuildCSSString(Optional fullWidthVal As String = "") As String
        Dim strExport As String = ""

        Dim themeLine As String = ".ui-btn-up-" & ObjectName & " .ui-btn-inner, .ui-btn-down-" & ObjectName & " .ui-btn-inner, .ui-btn-hover-" & ObjectName & " .ui-btn-inner, #" & ObjectName & ".ui-btn-active .ui-btn-inner"
        Dim textLine As String = "#" & ObjectName & "_Container .ui-btn-text.icon-button-text"

        Dim bGRegular As String = ""
        Dim bGRollover As String = ""
        Dim fontRegular As String = ""
        Dim fontWeight As String = ""
        Dim fontName As String = ""
        Dim fontSize As String = ""

        Dim paddingVal As String = ""

        Dim textColor As Color

        Dim RGB_A As Double
        Dim RGB_R As Integer, RGB_G As Integer, RGB_B As Integer
        Dim L As Integer

        ' Alpha is treated as a 0–1 fraction (scaled by 255 and printed with three decimals), and
        ' L as 0–100 (clamped and divided by 100).
        m_kernel.FindColorInPalette(m_Color, RGB_A, RGB_R, RGB_G, RGB_B, L, -1)


        Dim baseColor As Color = Color.FromArgb(RGB_R, RGB_G, RGB_B)

        ' The gradient ends are the base colour 10 points lighter and 10 points darker, clamped to
        ' 0..100. For example L = 95 gives 100 and 85.
        Dim Lplus10 As Integer = Math.Min(L + 10, 100)
        Dim LMoins10 As Integer = Math.Max(L - 10, 0)

        ' HSL.ToRGB receives hue, saturation and lightness as 0–1 fractions. GetHue returns
        ' degrees, hence the division by 360.
        Dim baseColorPlus10 As Color = HSL.ToRGB(baseColor.GetHue() / 360, baseColor.GetSaturation(), Lplus10 / 100)
        Dim baseColorMoins10 As Color = HSL.ToRGB(baseColor.GetHue() / 360, baseColor.GetSaturation(), LMoins10 / 100)

        Dim filterColorFrom As String
        Dim filterColorTo As String

        Dim colorGradientFrom As Color = Color.FromArgb(RGB_A * 255, baseColorPlus10.R, baseColorPlus10.G, baseColorPlus10.B)
        Dim colorGradientTo As Color = Color.FromArgb(RGB_A * 255, baseColorMoins10.R, baseColorMoins10.G, baseColorMoins10.B)

        ' The legacy IE gradient filter takes #AARRGGBB with alpha first. For example alpha 1.0
        ' with (255, 230, 200) gives #FFFFE6C8.
        filterColorFrom = String.Format("#{0:X2}{1:X2}{2:X2}{3:X2}", colorGradientFrom.A, colorGradientFrom.R, colorGradientFrom.G, colorGradientFrom.B)
        filterColorTo = String.Format("#{0:X2}{1:X2}{2:X2}{3:X2}", colorGradientTo.A, colorGradientTo.R, colorGradientTo.G, colorGradientTo.B)

        textColor = m_textFont.col

        ' InvariantCulture keeps a dot as the decimal separator whatever the machine locale, so
        ' 0.5 is written as 0.500.
        Dim rgbaBackground As String = "rgba(" & RGB_R & ", " & RGB_G & ", " & RGB_B & ", " & RGB_A.ToString("N3", Globalization.CultureInfo.InvariantCulture) & ")"
        Dim rgbaGradientFrom As String = "rgba(" & baseColorPlus10.R & ", " & baseColorPlus10.G & ", " & baseColorPlus10.B & ", " & RGB_A.ToString("N3", Globalization.CultureInfo.InvariantCulture) & ")"
        Dim rgbaGradientTo As String = "rgba(" & baseColorMoins10.R & ", " & baseColorMoins10.G & ", " & baseColorMoins10.B & ", " & RGB_A.ToString("N3", Globalization.CultureInfo.InvariantCulture) & ")"


        bGRegular = "background-color: " & rgbaBackground & "; " _
        & "background-image: none; " _
        & "filter:progid:DXImageTransform.Microsoft.gradient(startColorstr='" & filterColorFrom & "',endColorstr='" & filterColorTo & "', GradientType=0); " _
        & "-ms-filter:progid:DXImageTransform.Microsoft.gradient(startColorstr='" & filterColorFrom & "',endColorstr='" & filterColorTo & "', GradientType=0);"

        Dim mainColor As String = "background-image: -ms-linear-gradient(top, " & rgbaGradientFrom & " 0%, " & rgbaGradientTo & " 100%);" _
            & "background-image: -moz-linear-gradient(top, " & rgbaGradientFrom & " 0%, " & rgbaGradientTo & " 100%);" _
            & "background-image: -o-linear-gradient(top, " & rgbaGradientFrom & " 0%, " & rgbaGradientTo & " 100%);" _
            & "background-image: -webkit-gradient(linear, left top, left bottom, color-stop(0, " & rgbaGradientFrom & "), color-stop(1, " & rgbaGradientTo & "));" _
            & "background-image: -webkit-linear-gradient(top, " & rgbaGradientFrom & " 0%, " & rgbaGradientTo & " 100%);" _
            & "background-image: linear-gradient(to bottom, " & rgbaGradientFrom & " 0%, " & rgbaGradientTo & " 100%);"

        Dim Lrollover As Integer
        Dim RGB_ARollover As Double
        Dim RGB_RRollover As Integer, RGB_GRollover As Integer, RGB_BRollover As Integer

        m_kernel.FindColorInPalette("GlobalRollover", RGB_ARollover, RGB_RRollover, RGB_GRollover, RGB_BRollover, Lrollover, -1)

        ' The pressed state takes its alpha and lightness from the main colour. From
        ' GlobalRollover only R, G and B are used, in background-color.
        RGB_ARollover = RGB_A  'get from main color object
        Lrollover = L
        ' The rollover gradient starts from the main colour darkened by a quarter, so R = 200
        ' becomes 150.
        Dim baseColorRollover As Color = Color.FromArgb(RGB_R * 0.75, RGB_G * 0.75, RGB_B * 0.75)


        Dim LRolloverPlus10 As Integer = Math.Min(Lrollover + 10, 100)
        Dim LRolloverMoins10 As Integer = Math.Max(Lrollover - 10, 0)

        Dim baseColorRolloverPlus10 As Color = HSL.ToRGB(baseColorRollover.GetHue() / 360, baseColorRollover.GetSaturation(), LRolloverPlus10 / 100)
        Dim baseColorRolloverMoins10 As Color = HSL.ToRGB(baseColorRollover.GetHue() / 360, baseColorRollover.GetSaturation(), LRolloverMoins10 / 100)


        colorGradientFrom = Color.FromArgb(RGB_ARollover * 255, baseColorRolloverPlus10.R, baseColorRolloverPlus10.G, baseColorRolloverPlus10.B) 'alpha already in the rbg color parameter
        colorGradientTo = Color.FromArgb(RGB_ARollover * 255, baseColorRolloverMoins10.R, baseColorRolloverMoins10.G, baseColorRolloverMoins10.B)

        filterColorFrom = String.Format("#{0:X2}{1:X2}{2:X2}{3:X2}", colorGradientFrom.A, colorGradientFrom.R, colorGradientFrom.G, colorGradientFrom.B)
        filterColorTo = String.Format("#{0:X2}{1:X2}{2:X2}{3:X2}", colorGradientTo.A, colorGradientTo.R, colorGradientTo.G, colorGradientTo.B)

        Dim rgbaBackgroundRollover As String = "rgba(" & RGB_RRollover & ", " & RGB_GRollover & ", " & RGB_BRollover & ", " & RGB_ARollover.ToString("N3", Globalization.CultureInfo.InvariantCulture) & ")"
        Dim rgbaGradientFromRollover As String = "rgba(" & baseColorRolloverPlus10.R & ", " & baseColorRolloverPlus10.G & ", " & baseColorRolloverPlus10.B & ", " & RGB_ARollover.ToString("N3", Globalization.CultureInfo.InvariantCulture) & ")"
        Dim rgbaGradientToRollover As String = "rgba(" & baseColorRolloverMoins10.R & ", " & baseColorRolloverMoins10.G & ", " & baseColorRolloverMoins10.B & ", " & RGB_ARollover.ToString("N3", Globalization.CultureInfo.InvariantCulture) & ")"

        bGRollover = "background-color: " & rgbaBackgroundRollover & "; background-image: -ms-linear-gradient(top, " & rgbaGradientFromRollover & " 0%, " & rgbaGradientToRollover & " 100%);" _
            & "background-image: -moz-linear-gradient(top, " & rgbaGradientFromRollover & " 0%, " & rgbaGradientToRollover & " 100%);" _
            & "background-image: -o-linear-gradient(top, " & rgbaGradientFromRollover & " 0%, " & rgbaGradientToRollover & " 100%);" _
            & "background-image: -webkit-gradient(linear, left top, left bottom, color-stop(0, " & rgbaGradientFromRollover & "), color-stop(1, " & rgbaGradientToRollover & "));" _
            & "background-image: -webkit-linear-gradient(top, " & rgbaGradientFromRollover & " 0%, " & rgbaGradientToRollover & " 100%);" _
            & "background-image: linear-gradient(to bottom, " & rgbaGradientFromRollover & " 0%, " & rgbaGradientToRollover & " 100%);" _
            & "background-image: none; " _
            & "filter:progid:DXImageTransform.Microsoft.gradient(startColorstr=" & filterColorFrom & ",endColorstr=" & filterColorTo & ", GradientType=0); " _
            & "-ms-filter:progid:DXImageTransform.Microsoft.gradient(startColorstr=" & filterColorFrom & ",endColorstr=" & filterColorTo & ", GradientType=0);"

        fontRegular = "color: rgb(" & textColor.R & ", " & textColor.G & ", " & textColor.B & "); text-shadow: 0 0px;"
        fontWeight = "font-weight: " & m_textFont.lfWeight & ";"
        fontName = "font-family: """ & m_textFont.lfFaceName.Replace("~", " ") & """;"
        fontSize = "font-size: " & m_textFont.CreateFont().Size & "px !important;"

        Dim objSpace As Integer = 0
        ' objSpace is 10 only for AUTO, where it becomes the inner padding. In the fixed-size
        ' branches it is 0, so the widths there equal the object width.
        If (m_buttonSize = ButtonSize.AUTO) Then
            objSpace = 10
        End If

        If (Not m_buttonSize = ButtonSize.AUTO) Then
            paddingVal = "width: " & m_objectwrp.w - 2 * objSpace & "px; overflow: hidden; margin: auto;"
        End If

        strExport = themeLine & "{" & bGRegular & vbCrLf _
            & mainColor & "}" & vbCrLf _
            & textLine & "{" & fontRegular & vbCrLf _
            & fontWeight & vbCrLf _
            & fontName & vbCrLf _
            & fontSize & vbCrLf _
            & paddingVal & vbCrLf _
            & " text-align: center;} .ui-btn-down-" & ObjectName & "{" & bGRollover & "}"
        ' Later declarations win, so the rollover background overrides the regular one on a
        ' pressed button.
        strExport = strExport & ".ui-btn-down-" & ObjectName & " .ui-btn-inner{" & bGRegular & vbCrLf _
            & bGRollover & "}"

        strExport = strExport & "#" & ObjectName & " .ui-btn-inner{padding: " & objSpace & "px; }"

        If (m_iconType = IconType.ICON) Then
            Dim RGB_A2 As Double
            Dim RGB_R2 As Integer, RGB_G2 As Integer, RGB_B2 As Integer
            Dim L2 As Integer

            m_kernel.FindColorInPalette(m_iconColor, RGB_A2, RGB_R2, RGB_G2, RGB_B2, L2, -1)

            Dim baseColor2 As Color = Color.FromArgb(RGB_R2, RGB_G2, RGB_B2)

            ' The Replace turns a comma decimal separator into a dot. Alpha 0.5 gives opacity 0.5
            ' and alpha(opacity=50).
            strExport = strExport & "#" & ObjectName & " i.fa{color: rgb(" & baseColor2.R & ", " & baseColor2.G & ", " & baseColor2.B & "); opacity: " & CStr(RGB_A2).Replace(",", ".") & "; filter: alpha(opacity=" & CStr(RGB_A2 * 100).Replace(",", ".") & ")}"
        End If


        Dim btnHeightCss As String = ""
        ' AUTO has no height entry and VERY_SMALL follows the object height, so both use 100%. The
        ' other sizes use the table, for example BIG gives 140px.
        If (m_buttonSize = ButtonSize.VERY_SMALL Or m_buttonSize = ButtonSize.AUTO) Then
            btnHeightCss = "100%"
        Else
            btnHeightCss = buttonHeights(m_buttonSize) & "px"
        End If
        Dim borderRadius = ""
        If (m_jQueryDrawParameter.m_data_roundedcorners) Then
            borderRadius = "border-radius: " & m_jQueryDrawParameter.m_border_radius & "px; "
        End If


        strExport = strExport & "#" & ObjectName & "_Container {position: relative;}"
        strExport = strExport & "#" & ObjectName & "{width: 100% !important; height: " & btnHeightCss & ";" & borderRadius & "}"
        If (m_iconType = IconType.IMAGE) Then
            strExport = strExport & "#" & ObjectName & " .ui-btn-inner > .ui-btn-text > div {font-size: 0px;}"
            ' Images are capped to a square from iconImgWidths, for example m_iconSize 3 allows at
            ' most 48 by 48 px. Font-size 0 on the wrapper removes the inline text gap under the
            ' img.
            strExport = strExport & "#" & ObjectName & " .ui-btn-inner > .ui-btn-text > div > img {max-width: " & iconImgWidths(m_iconSize) & "px; max-height: " & iconImgWidths(m_iconSize) & "px;}"
        End If

        ' Fixed sizes lay the container out as a table so the inner cell is vertically centred.
        ' Only VERY_SMALL also fixes the container height, taken from the object.
        If (Not m_buttonSize = ButtonSize.AUTO) Then
            Dim btnWidthGlobal = m_objectwrp.w & "px"
            If (m_objectwrp.IsFullWidth = 1) Then
                btnWidthGlobal = fullWidthVal
            End If
            Dim btnHeightAdditional = ""

            Dim textWidth As Integer
            Dim textHeight As Integer
            If (m_buttonSize = ButtonSize.VERY_SMALL) Then
                btnHeightAdditional = "height: " & m_objectwrp.h & "px;"
                textWidth = m_objectwrp.w - 2 * objSpace
                textHeight = m_objectwrp.h - 2 * objSpace
            Else
                textWidth = buttonWidths(m_buttonSize) - 2 * objSpace
                textHeight = buttonHeights(m_buttonSize) - 2 * objSpace
            End If

            strExport = strExport & "#" & ObjectName & "_Container{table-layout: fixed; width:" & btnWidthGlobal & "; " & btnHeightAdditional & "}"
            strExport = strExport & "#" & ObjectName & "_Container_table{display: table; width:100%; height:100%;}"
            strExport = strExport & "#" & ObjectName & "{display: table-row;}"
            strExport = strExport & "#" & ObjectName & " .ui-btn-inner{display: table-cell; vertical-align: middle;}"
        Else
            If (m_objectwrp.IsFullWidth = 1) Then
                strExport = strExport & "#" & ObjectName & "_Container {width: " & fullWidthVal & ";}"
            End If
        End If
        strExport = strExport & "#" & ObjectName & " .ui-btn-inner {border-top: 0px !important;}"
        Return strExport
    End Function

    ''' <summary>
    ''' Overridden. 
    ''' </summary>
    ''' <param name="fio">The file pointer</param>
    ''' <param name="strFrameStart"> CSS parameter for positionning frame if element is encapsulated in it (only used by HTML tag element)</param>
    ''' <param name="strFrameEnd"> CSS parameter for positionning frame if element is encapsulated in it (only used by HTML tag element) -> this parameter should not be useful)</param>
    ''' <param name="alt">Alternate text if image was not correctly loaded before (only used by HTML tag element)</param>
    ''' <param name="userid"></param>
    ''' <param name="tab">Number of tabulation in the HTML export</param>
    Public Overrides Function ExportHTMLLayoutObjectPre(fio As KernFileIO.KernFileIO, strFrameStart As String, strFrameEnd As String, alt As String, userid As String, ByRef tab As Integer) As Boolean
        ' No argument means rgbString is empty, so the image path is resolved for the web.
        fio.WriteString(BuildHTMLString())
        Return True
    End Function
    ''' <summary>
    ''' Overridden. Set bReturnValue to true as other html and css export functions do the overall work
    ''' </summary>
    ''' <param name="fio">The file pointer</param>
    ''' <param name="userid"></param>
    ''' <param name="strBaseParam">DHTML base parameters</param>
    ''' <returns>true</returns>
    ''' 
    Public Overrides Function ExportToDHTML(fio As KernFileIO.KernFileIO, userid As String, strBaseParam As String) As Boolean
        ' Only the base parameters are written here; markup and style come from the layout and CSS
        ' exports.
        fio.WriteString(strBaseParam)
        Return True
    End Function

    ''' <summary>
    ''' Overridden.
    ''' </summary>
    ''' <returns>Object class name</returns>
    ''' 
    Public Overrides Function GetPresetName() As String
        Return m_ResMan.GetString("RES_ABRVNAME")
    End Function

    ''' <summary>
    ''' Overridden. Get the class used to create a property frame
    ''' </summary>
    ''' <returns>The property class</returns>
    ''' 
    Public Overrides Function GetPropertyClass() As Object
        Return m_netcomclass
    End Function

    ''' <summary>
    ''' Overridden 
    ''' </summary>
    ''' <param name="bMove"></param>
    ''' <param name="bForceProportional"></param>
    ''' <param name="bLeft"></param>
    ''' <param name="bTop"></param>
    ''' <param name="bRight"></param>
    ''' <param name="bBottom"></param>
    ''' 
    Public Overrides Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        bMove = True
        bForceProportional = False
        ' The edge flags are set only for VERY_SMALL, the one size whose width and height come
        ' from the object instead of the size tables.
        bLeft = m_buttonSize = ButtonSize.VERY_SMALL
        bTop = m_buttonSize = ButtonSize.VERY_SMALL
        bRight = m_buttonSize = ButtonSize.VERY_SMALL
        bBottom = m_buttonSize = ButtonSize.VERY_SMALL
    End Sub

    ''' <summary>
    ''' Overridden. Fill in the tap element.
    ''' </summary>
    ''' <param name="tab">The base tab</param>
    ''' 
    Public Overrides Sub ShowTabElement(ByVal tab As TabPage)
        Dim tabElem As TabjQIconButton

        REM Check if there is not already a registrated tab for this object
        If (m_tabelems.ContainsKey(m_objectwrp.dllname) = False) Then
            tabElem = New TabjQIconButton(Me, m_objectwrp)
            tabElem.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            tabElem.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.WindowText)
            tabElem.Init()
            m_tabelems.Add(m_objectwrp.dllname, tabElem)
        Else
            REM existing control returned
            tabElem = CType(m_tabelems.Item(m_objectwrp.dllname), TabjQIconButton)
            tabElem.Reset(Me, m_objectwrp)
        End If
        REM add UserControl tab in tabpage container (PAGE 2), 20/09/2006
        tab.Controls.Add(tabElem)
    End Sub

    ''' <summary>
    ''' Overridden.
    ''' </summary>
    ''' <param name="tab">The tab object</param>
    ''' 
    Public Overrides Sub SetTabOptions(ByVal tab As Object)
        tab.Init(m_objectwrp, m_ResMan.GetString("RES_ABRVNAME"))
        tab.Visible = True
    End Sub

    ''' <summary>
    ''' Overridden. Set tab action.
    ''' </summary>
    ''' <param name="tab">The tab</param>
    ''' 
    Public Overrides Sub SetTabActions(ByVal tab As Object)
        Dim actions() As String
        Dim actionsDescription() As String
        m_objectwrp.GetEventsName(actions)
        m_objectwrp.GetEventsDescription(actionsDescription)

        tab.Init(m_objectwrp, "", True, True, actions, actionsDescription)
        tab.Visible = True
    End Sub

    ''' <summary>
    ''' Overridden. Copy the object's parameters to the current object.
    ''' </summary>
    ''' <param name="obj">The object to copy.</param>
    ''' 
    Public Overrides Sub CopyFrom(obj As CLMManageObject)
        ' CType throws InvalidCastException when obj is not an OBJjQIconButton.
        Dim fromObj As OBJjQIconButton = CType(obj, OBJjQIconButton)
        m_jQueryDrawParameter.m_label = fromObj.m_jQueryDrawParameter.m_label
        m_jQueryDrawParameter.m_data_icon = fromObj.m_jQueryDrawParameter.m_data_icon
        m_jQueryDrawParameter.m_data_iconpos = fromObj.m_jQueryDrawParameter.m_data_iconpos
        m_jQueryDrawParameter.m_data_mini = fromObj.m_jQueryDrawParameter.m_data_mini
        m_jQueryDrawParameter.m_data_iconshadow = fromObj.m_jQueryDrawParameter.m_data_iconshadow
        m_jQueryDrawParameter.m_data_shadow = fromObj.m_jQueryDrawParameter.m_data_shadow
        m_jQueryDrawParameter.m_data_roundedcorners = fromObj.m_jQueryDrawParameter.m_data_roundedcorners
        m_jQueryDrawParameter.m_border_radius = fromObj.m_jQueryDrawParameter.m_border_radius
        m_disabled = fromObj.m_disabled
        m_Color = fromObj.m_Color
        m_textFont = fromObj.m_textFont
        m_iconColor = fromObj.m_iconColor
        m_iconClassName = fromObj.m_iconClassName
        m_textPos = fromObj.m_textPos
        m_iconType = fromObj.m_iconType
        m_iconImgSrc = fromObj.m_iconImgSrc
        m_iconSize = fromObj.m_iconSize
        m_buttonSize = fromObj.m_buttonSize
    End Sub

    ''' <summary>
    ''' Overridden. Get the default width and height of the "drawable" object as it is being dragged on the "dropable" layer.
    ''' </summary>
    ''' <param name="w">The width.</param>
    ''' <param name="h">The height.</param>
    ''' 
    Public Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        Dim MaxW As Integer, MaxH As Integer

        m_kernel.GetWH(MaxW, MaxH)
        ' AUTO starts at 0 by 0, and CalculateSize later takes the size from the drawn bitmap.
        ' VERY_SMALL starts at the NORMAL size, 86 by 86.
        If (m_buttonSize = ButtonSize.AUTO) Then
            w = 0
            h = 0
        Else
            Dim btnBaseWidth = buttonWidths(ButtonSize.NORMAL)
            Dim btnBaseHeight = buttonHeights(ButtonSize.NORMAL)
            If (m_buttonSize <> ButtonSize.VERY_SMALL AndAlso Not m_buttonSize = ButtonSize.AUTO) Then
                btnBaseWidth = buttonWidths(m_buttonSize)
                btnBaseHeight = buttonHeights(m_buttonSize)
            End If
            w = btnBaseWidth
            h = btnBaseHeight
        End If
    End Sub

    ''' <summary>
    ''' Overridden.
    ''' </summary>
    ''' <returns>1</returns>
    ''' 
    Public Overrides Function WantLink() As Integer
        Return 1
    End Function

    ''' <summary>
    ''' Overridden.
    ''' </summary>
    ''' <returns>True</returns>
    ''' 
    Public Overrides Function WantDefaultMouseEvents() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Overridden.
    ''' </summary>
    ''' <returns>True</returns>
    ''' 
    Public Overrides Function WantDefaultVisualActions() As Boolean
        Return True

    End Function

    Public Overrides Function WantDefaultControlBarActions() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Overridden.
    ''' </summary>
    ''' <param name="tab"></param>
    ''' <returns></returns>
    ''' 
    Public Overrides Function GetTabLink(ByVal tab As Object) As Object
        Return tab
    End Function

    ''' <summary>
    ''' Overridden. Set the width and height of the tab.
    ''' </summary>
    ''' <param name="tab">The base tab pointer.</param>
    ''' 
    Public Overrides Sub SetTabPosition(ByVal tab As Object)
        tab.InitTP(m_objectwrp, False, False, True, False, False, False, False, False, False)
        tab.Visible = True
    End Sub


#Region "computeSize"
    Public m_jQueryDrawParameter As CjQueryDrawParameter = New CjQueryDrawParameter
    Public m_disabled As Boolean = False
    Public m_bitmap As Bitmap = Nothing
    ''' <summary>
    ''' If m_bitmap is instanciated (in live change)
    ''' recalculate the size of the parent object 
    ''' </summary>
    ''' 
    Public Sub CalculateSize()
        ' There is nothing to measure until a bitmap has been drawn.
        If (m_bitmap Is Nothing) Then Exit Sub
        If (m_buttonSize = ButtonSize.AUTO) Then
            'MAJ par rapport à la largeur de l'icone si le bouton est auto
            Dim extraWidth = 4
            If (m_objectwrp.IsFullWidth <> 0) Then
                extraWidth = 0
            End If
            ' Returning when the size already matches skips a needless re-layout. Otherwise AUTO
            ' takes the bitmap size plus 4 px of width unless full width, so 120 by 90 becomes 124
            ' by 90.
            If (m_bitmap.Width + extraWidth = m_objectwrp.w And m_bitmap.Height = m_objectwrp.h) Then Exit Sub
            m_objectwrp.h = m_bitmap.Height
            m_objectwrp.w = m_bitmap.Width + extraWidth
        ElseIf (m_buttonSize <> ButtonSize.VERY_SMALL) Then
            'umap bloc normal
            If (m_objectwrp.h = m_bitmap.Height) Then Exit Sub
            m_objectwrp.h = m_bitmap.Height
        End If
        ' Drawing is off while the kernel reflects the new size and re-places floating boxes.
        ' Other fixed sizes only follow the bitmap height, and VERY_SMALL reaches this point with
        ' no size change.
        m_doDraw = False
        m_kernel.ReflectSizeChange(ObjectName)
        m_kernel.PlaceFloatingBoxs()
        m_doDraw = True
    End Sub
#End Region

    ''' <summary>
    ''' If the image layer of the object is not defined (at bitmap creation for instance), just put paddings to have HTML5 button width.
    ''' </summary>
    ''' 
    Public Sub SetIsAutoSizing()
        Try
            Dim newW, newH As Integer
            m_objectwrp.GetDefaultWH(newW, newH)
            m_objectwrp.w = newW
            m_objectwrp.h = newH

            If (m_objectwrp.floating <> 0) Then m_kernel.PlaceFloatingBoxs()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Overridden. Import file
    ''' </summary>
    ''' 
    Public Overrides Sub PreSave()
        m_kernel.ImportFileToProject(m_iconImgSrc, "IMAGES")

    End Sub
    ''' <summary>
    ''' This is a palette colour name, resolved in BuildCSSString, and it colours only Font Awesome
    ''' icons.
    ''' </summary>
    Public m_iconColor As String = "GlobalRollover"
    Public m_iconClassName As String = "fa-user"
    Public m_textPos As TextPosition = TextPosition.INSIDE_BOTTOM
    Public m_iconType As IconType = IconType.ICON
    Public m_iconImgSrc As String = ""
    ''' <summary>
    ''' 3 is IconSize.NORMAL and 4 is ButtonSize.BIG, the same pair setButtonSize(BIG) would set.
    ''' </summary>
    Public m_iconSize As Integer = 3 'default 3x
    Public m_buttonSize As Integer = 4

    Public Function GetImageFilenameForHTML(Optional ByVal isWeb As Boolean = True) As String
        Dim fileToAdd As String = ""
        Dim fi As FileInfo
        Dim tempFile As String = ""
        Dim exportFile As String = ""

        If (m_iconImgSrc <> "") Then
            Dim location As Integer = PathUtilities.GetFileLocation(m_iconImgSrc)
            ' The path is returned as stored unless its location code is 1 or 4 and a web path is
            ' wanted.
            If ((location = 1 Or location = 4) = False OrElse isWeb = False) Then
                Return m_iconImgSrc
            End If

            fi = New FileInfo(m_iconImgSrc)
            Dim extension As String = fi.Extension.ToLower()

            If (extension = ".gif" Or extension = ".jpg" Or extension = ".jpeg" Or extension = ".png") Then

                ' An image already under the website path is used as it is.
                If (m_iconImgSrc.IndexOf(m_kernel.WebPath) >= 0) Then
                    fileToAdd = m_iconImgSrc
                Else
                    Dim ret As Integer = m_kernel.GetExportName(m_iconImgSrc, fileToAdd)
                    ' The image is copied only when GetExportName returns neither 0 nor 1. The
                    ' target directory is created first so the copy has a destination.
                    If (ret <> 0 And ret <> 1) Then
                        'code 2 is a KO, but default output is used by default ( a warning is displayed to user )
                        'OK basically. Copy to website/i folder (only update)
                        Dim target As String = fileToAdd

                        Dim fiTarget As FileInfo = New FileInfo(target)
                        Directory.CreateDirectory(fiTarget.DirectoryName)
                        m_kernel.FCopyCheckDate(m_iconImgSrc, target)
                    End If
                End If
                Return m_kernel.FileToRelatifPathWeb(fileToAdd)
            End If
        End If

        ' Other extensions and an empty path fall through to PNG files in an images folder beside
        ' the current page. For page index.html and object Btn1 these are images\index_Btn1.png
        ' and images\index_Btn1tmp.png.
        m_kernel.GetCurrentHTMLName(tempFile)
        fi = New FileInfo(tempFile)
        Directory.CreateDirectory(fi.DirectoryName & "\images")
        tempFile = fi.DirectoryName & "\images\" & fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length) & "_" & m_objectwrp.objectname & ".png"
        exportFile = fi.DirectoryName & "\images\" & fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length) & "_" & m_objectwrp.objectname & "tmp.png"
        fileToAdd = m_kernel.FileToRelatifPathWeb(tempFile)
        Return m_vbh.OptimiseFileCompare(m_kernel, tempFile, exportFile)
    End Function

    Public Sub setButtonSize(buttonSize As ButtonSize)
        m_buttonSize = buttonSize
        ' AUTO takes the default size. VERY_SMALL keeps the current width, height and icon size so
        ' the user can size it. The other sizes take the table size, for example BIG gives 140 by
        ' 140.
        If (m_buttonSize = ButtonSize.AUTO) Then
            SetIsAutoSizing()
        ElseIf (buttonSize <> ButtonSize.VERY_SMALL) Then
            'VERY SMALL -> from the designer the user can modify the size of the button (but the object will set the iconsize automatically)
            m_objectwrp.w = buttonWidths(buttonSize)
            m_objectwrp.h = buttonHeights(buttonSize)
            ' The icon size is one step below the button size, which holds only while both enums
            ' keep their order: SMALL (2) gives icon 1, NORMAL (3) gives 2, BIG (4) gives 3 and
            ' VERY_BIG (5) gives 4. AUTO and VERY_SMALL never reach this line.
            setIconSize(buttonSize - 1)
        End If
    End Sub

    Public Sub setIconSize(iconSize As IconSize)
        m_iconSize = iconSize
    End Sub
End Class
