' Backs the property tab that edits one icon button object. It reads the button's label, colors,
' corners, shadow, icon and size settings into the tab's controls, and writes each user change
' back to that object. The constructor binds the tab to a button and its kernel wrapper. Init, or
' Reset for another button, then fills the controls once through FilljQButtonTab and only
' afterwards sets the flag that the guarded handlers check, so values set while filling produce no
' edits. Most change handlers follow the same order: push an undo entry on the kernel, write the
' button's field, then notify the kernel and regenerate the button.
Imports LMWebCreatorKernelRes11.VBHelpers
Imports LMWebCreatorKernelRes11.UCjQueryIcon
Imports LMHypKernelWrp11
Imports LMUtilRes11

''' <summary>
''' Keeps one button object and the tab's controls in step. Every handler reads or writes through
''' m_jQButton and reports the change to m_kernel under the wrapper's objectname.
''' </summary>
Public Class TabjQIconButton
    ''' <summary>
    ''' Kernel wrapper of the edited object. Its objectname is the key passed to
    ''' ReflectPropertyChange and ReflectSizeChange, and the wrapper itself is what
    ''' PushUndoModifyObject receives.
    ''' </summary>
    Public m_objwrp As LMHypKernelWrp11.CLMObject
    ''' <summary>
    ''' Obtained once, from the wrapper, in the constructor. Reset swaps the button and wrapper but
    ''' not this field, so a reused tab keeps the kernel it was built with.
    ''' </summary>
    Public m_kernel As LMHypKernelWrp11.CLMKernel
    ''' <summary>
    ''' The button whose fields the tab shows and edits; Reset replaces it.
    ''' </summary>
    Public m_jQButton As OBJjQIconButton
    ''' <summary>
    ''' Stays False while the controls are being filled. Guarded handlers return at once until Init
    ''' sets it, so Checked, Value and SelectedIndex assignments made during filling neither push
    ''' undo entries nor write anything back to the button.
    ''' </summary>
    Private m_blnInitDone As Boolean = False
    ''' <summary>
    ''' Localized strings under the base name ElleTo.strings in this assembly. The size lists are
    ''' filled from it, and button sizes are mapped to and from enum values by comparing against
    ''' these same strings. If two size resources had identical text, the first matching case would
    ''' always win.
    ''' </summary>
    Private ResMan As New System.Resources.ResourceManager("ElleTo.strings", Me.GetType().Assembly)
    ''' <summary>
    ''' Language part of the application language, taken before the hyphen; for example "fr" from
    ''' "fr-FR".
    ''' </summary>
    Public lang As String
    ''' <summary>
    ''' Part after the hyphen of the application language; for example "FR" from "fr-FR".
    ''' </summary>
    Public slang As String

    ''' <summary>
    ''' Binds the tab to a button and its wrapper, reads the application language, then builds and
    ''' initializes the controls. The controls are not filled with the button's values until Init is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal objmanage As OBJjQIconButton, ByVal obj As LMHypKernelWrp11.CLMObject)
        MyBase.New()

        m_jQButton = objmanage
        m_objwrp = obj
        ' This local shadows the field of the same name, which is why the split parts are stored
        ' through Me.lang and Me.slang below.
        Dim lang As String
        Dim tmplang() As String
        ' The kernel comes from the wrapper, so obj must be assigned before this call. m_kernel is
        ' then used to read the language and by every handler afterwards.
        m_objwrp.GetKernel(m_kernel)
        m_kernel.GetAppliactionLanguage(lang)
        ' Splitting "fr-FR" on "-" gives {"fr", "FR"}. Index 1 is read without a check, so the
        ' language value is expected to contain a hyphen.
        tmplang = lang.Split("-")
        Me.lang = tmplang(0)
        Me.slang = tmplang(1)

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        LMInitControls(Me.Controls)
    End Sub

    ''' <summary>
    ''' Fills the tab from the current button, at most once per binding. A second call returns
    ''' immediately until Reset clears the flag.
    ''' </summary>
    Public Sub Init()
        If m_blnInitDone Then Exit Sub
        ' Passes the kernel, the wrapper and the button's preset name to the name and
        ' alternative-text control, before the rest of the tab is filled.
        UcManageNameAndAlt1.Init(m_kernel, m_objwrp, m_jQButton.GetPresetName)

        ' Runs while m_blnInitDone is still False, so every CheckedChanged, ValueChanged and
        ' SelectedIndexChanged raised by the fill is ignored.
        FilljQButtonTab()

        ' Set only after filling, which turns the change handlers on for user edits.
        m_blnInitDone = True
    End Sub

    ''' <summary>
    ''' Rebinds the tab to another button and wrapper and refills it. The flag is cleared first so
    ''' that Init does not return early and the refill's own control events stay ignored.
    ''' </summary>
    Public Sub Reset(ByVal objmanage As OBJjQIconButton, ByVal obj As LMHypKernelWrp11.CLMObject)
        m_blnInitDone = False
        m_jQButton = objmanage
        m_objwrp = obj
        Init()
    End Sub

    ''' <summary>
    ''' RedrawPage only regenerates, without notifying the kernel. It is used for the shadow,
    ''' mini and disabled flags.
    ''' </summary>
    Private Sub RedrawPage()
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' Used where a change may alter the button's dimensions. It reports both a property change and
    ''' a size change to the kernel before regenerating, unlike RedrawPage.
    ''' </summary>
    Private Sub RedrawObject()
        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
        m_kernel.ReflectSizeChange(m_objwrp.objectname)
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' File picker shared by the image button. Its kernel is assigned in FilljQButtonTab, so a pick
    ''' made before Init runs would find no kernel.
    ''' </summary>
    Dim OpenFile As New LMWebCreatorKernelRes11.ClassOpenFile

    ''' <summary>
    ''' Copies every button setting into the controls and rebuilds the three size and position lists
    ''' and the icon list. It always runs with the guard flag False, so it may freely set Checked
    ''' and SelectedIndex values.
    ''' </summary>
    Private Sub FilljQButtonTab()

        ' Gives the picker the kernel before butFNSelUp_Click can use it.
        OpenFile.m_kernel = m_kernel

        ' Shows the stored label. The text box handlers compare against this same field to decide
        ' whether an edit happened.
        txtRaised.Text = m_jQButton.m_jQueryDrawParameter.m_label

        'Color
        UCStyleCSS1.Init(m_kernel)
        ' Transparency stays available in both color pickers.
        UCStyleCSS1.HideTrans = False
        UCStyleCSS1.Couleur = m_jQButton.m_Color

        IconColorSelection.Init(m_kernel)
        IconColorSelection.HideTrans = False
        IconColorSelection.Couleur = m_jQButton.m_iconColor

        'Rounded corners
        CheckRoundedCorners.Checked = m_jQButton.m_jQueryDrawParameter.m_data_roundedcorners
        ' The radius box is shown only when rounded corners are on, mirroring what
        ' CheckRoundedCorners_CheckedChanged does later.
        BorderRadiusNumericUpDown.Visible = CheckRoundedCorners.Checked
        BorderRadiusNumericUpDown.Value = m_jQButton.m_jQueryDrawParameter.m_border_radius

        'Show shadow
        CheckShadow.Checked = m_jQButton.m_jQueryDrawParameter.m_data_shadow
        'Disabled
        CheckDisabled.Checked = m_jQButton.m_disabled

        'Select icon in combobox
        UCjQueryIcon.Init()
        ' Icon and icon-position controls are initialized before their stored values are selected.
        UCjQueryIcon.SelectIcon(m_jQButton.m_jQueryDrawParameter.m_data_icon)
        'Select icon position in combobox
        UCjQueryIconPos.Init()
        ' Selects the stored position string; its change event is ignored by the guard during
        ' filling.
        UCjQueryIconPos.SelectIconPosition(m_jQButton.m_jQueryDrawParameter.m_data_iconpos)

        'Is mini button?
        CheckMini.Checked = m_jQButton.m_jQueryDrawParameter.m_data_mini

        CheckIconShadow.Checked = m_jQButton.m_jQueryDrawParameter.m_data_iconshadow

        ' Cleared on every fill, so a Reset never duplicates entries. Clearing also leaves the
        ' list with no selection until the loop below finds a match.
        IconSelectionComboBox.Items.Clear()
        ' Each entry pairs a name, compared later with m_iconClassName, with a three-character
        ' code string.
        IconSelectionComboBox.Items.Add(New IconSelection("fa-glass", "000"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-music", "001"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-search", "002"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-envelope-o", "003"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-heart", "004"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-star", "005"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-star-o", "006"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-user", "007"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-film", "008"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-th-large", "009"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-th", "00a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-th-list", "00b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-check", "00c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-times", "00d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-search-plus", "00e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-search-minus", "010"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-power-off", "011"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-signal", "012"))
        ' Two names carry the same code here, as do several later pairs such as fa-cog and
        ' fa-gear. Because selection matches on the name, each alias still keeps its own entry.
        IconSelectionComboBox.Items.Add(New IconSelection("fa-gear", "013"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-cog", "013"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-trash-o", "014"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-home", "015"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-file-o", "016"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-clock-o", "017"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-road", "018"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-download", "019"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-circle-o-down", "01a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-circle-o-up", "01b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-inbox", "01c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-play-circle-o", "01d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rotate-right", "01e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-repeat", "01e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-refresh", "021"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-list-alt", "022"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-lock", "023"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-flag", "024"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-headphones", "025"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-volume-off", "026"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-volume-down", "027"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-volume-up", "028"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-qrcode", "029"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-barcode", "02a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-tag", "02b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-tags", "02c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-book", "02d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bookmark", "02e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-print", "02f"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-camera", "030"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-font", "031"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bold", "032"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-italic", "033"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-text-height", "034"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-text-width", "035"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-align-left", "036"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-align-center", "037"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-align-right", "038"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-align-justify", "039"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-list", "03a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-dedent", "03b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-outdent", "03b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-indent", "03c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-video-camera", "03d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-picture-o", "03e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-pencil", "040"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-map-marker", "041"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-adjust", "042"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-tint", "043"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-edit", "044"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-pencil-square-o", "044"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-share-square-o", "045"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-check-square-o", "046"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrows", "047"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-step-backward", "048"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-fast-backward", "049"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-backward", "04a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-play", "04b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-pause", "04c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-stop", "04d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-forward", "04e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-fast-forward", "050"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-step-forward", "051"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-eject", "052"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chevron-left", "053"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chevron-right", "054"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-plus-circle", "055"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-minus-circle", "056"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-times-circle", "057"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-check-circle", "058"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-question-circle", "059"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-info-circle", "05a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-crosshairs", "05b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-times-circle-o", "05c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-check-circle-o", "05d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-ban", "05e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-left", "060"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-right", "061"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-up", "062"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-down", "063"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-mail-forward", "064"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-share", "064"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-expand", "065"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-compress", "066"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-plus", "067"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-minus", "068"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-asterisk", "069"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-exclamation-circle", "06a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-gift", "06b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-leaf", "06c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-fire", "06d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-eye", "06e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-eye-slash", "070"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-warning", "071"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-exclamation-triangle", "071"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-plane", "072"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-calendar", "073"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-random", "074"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-comment", "075"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-magnet", "076"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chevron-up", "077"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chevron-down", "078"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-retweet", "079"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-shopping-cart", "07a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-folder", "07b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-folder-open", "07c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrows-v", "07d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrows-h", "07e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bar-chart-o", "080"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-twitter-square", "081"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-facebook-square", "082"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-camera-retro", "083"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-key", "084"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-gears", "085"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-cogs", "085"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-comments", "086"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-thumbs-o-up", "087"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-thumbs-o-down", "088"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-star-half", "089"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-heart-o", "08a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sign-out", "08b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-linkedin-square", "08c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-thumb-tack", "08d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-external-link", "08e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sign-in", "090"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-trophy", "091"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-github-square", "092"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-upload", "093"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-lemon-o", "094"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-phone", "095"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-square-o", "096"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bookmark-o", "097"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-phone-square", "098"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-twitter", "099"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-facebook", "09a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-github", "09b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-unlock", "09c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-credit-card", "09d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rss", "09e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-hdd-o", "0a0"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bullhorn", "0a1"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bell", "0f3"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-certificate", "0a3"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-hand-o-right", "0a4"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-hand-o-left", "0a5"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-hand-o-up", "0a6"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-hand-o-down", "0a7"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-circle-left", "0a8"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-circle-right", "0a9"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-circle-up", "0aa"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-circle-down", "0ab"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-globe", "0ac"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-wrench", "0ad"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-tasks", "0ae"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-filter", "0b0"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-briefcase", "0b1"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrows-alt", "0b2"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-group", "0c0"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-users", "0c0"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chain", "0c1"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-link", "0c1"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-cloud", "0c2"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-flask", "0c3"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-cut", "0c4"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-scissors", "0c4"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-copy", "0c5"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-files-o", "0c5"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-paperclip", "0c6"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-save", "0c7"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-floppy-o", "0c7"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-square", "0c8"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bars", "0c9"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-list-ul", "0ca"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-list-ol", "0cb"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-strikethrough", "0cc"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-underline", "0cd"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-table", "0ce"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-magic", "0d0"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-truck", "0d1"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-pinterest", "0d2"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-pinterest-square", "0d3"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-google-plus-square", "0d4"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-google-plus", "0d5"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-money", "0d6"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-caret-down", "0d7"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-caret-up", "0d8"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-caret-left", "0d9"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-caret-right", "0da"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-columns", "0db"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-unsorted", "0dc"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort", "0dc"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-down", "0dd"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-asc", "0dd"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-up", "0de"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-desc", "0de"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-envelope", "0e0"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-linkedin", "0e1"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rotate-left", "0e2"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-undo", "0e2"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-legal", "0e3"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-gavel", "0e3"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-dashboard", "0e4"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-tachometer", "0e4"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-comment-o", "0e5"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-comments-o", "0e6"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-flash", "0e7"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bolt", "0e7"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sitemap", "0e8"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-umbrella", "0e9"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-paste", "0ea"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-clipboard", "0ea"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-lightbulb-o", "0eb"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-exchange", "0ec"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-cloud-download", "0ed"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-cloud-upload", "0ee"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-user-md", "0f0"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-stethoscope", "0f1"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-suitcase", "0f2"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bell-o", "0a2"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-coffee", "0f4"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-cutlery", "0f5"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-file-text-o", "0f6"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-building-o", "0f7"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-hospital-o", "0f8"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-ambulance", "0f9"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-medkit", "0fa"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-fighter-jet", "0fb"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-beer", "0fc"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-h-square", "0fd"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-plus-square", "0fe"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-angle-double-left", "100"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-angle-double-right", "101"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-angle-double-up", "102"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-angle-double-down", "103"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-angle-left", "104"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-angle-right", "105"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-angle-up", "106"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-angle-down", "107"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-desktop", "108"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-laptop", "109"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-tablet", "10a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-mobile-phone", "10b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-mobile", "10b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-circle-o", "10c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-quote-left", "10d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-quote-right", "10e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-spinner", "110"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-circle", "111"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-mail-reply", "112"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-reply", "112"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-github-alt", "113"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-folder-o", "114"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-folder-open-o", "115"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-smile-o", "118"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-frown-o", "119"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-meh-o", "11a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-gamepad", "11b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-keyboard-o", "11c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-flag-o", "11d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-flag-checkered", "11e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-terminal", "120"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-code", "121"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-reply-all", "122"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-mail-reply-all", "122"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-star-half-empty", "123"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-star-half-full", "123"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-star-half-o", "123"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-location-arrow", "124"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-crop", "125"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-code-fork", "126"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-unlink", "127"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chain-broken", "127"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-question", "128"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-info", "129"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-exclamation", "12a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-superscript", "12b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-subscript", "12c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-eraser", "12d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-puzzle-piece", "12e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-microphone", "130"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-microphone-slash", "131"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-shield", "132"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-calendar-o", "133"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-fire-extinguisher", "134"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rocket", "135"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-maxcdn", "136"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chevron-circle-left", "137"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chevron-circle-right", "138"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chevron-circle-up", "139"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-chevron-circle-down", "13a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-html5", "13b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-css3", "13c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-anchor", "13d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-unlock-alt", "13e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bullseye", "140"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-ellipsis-h", "141"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-ellipsis-v", "142"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rss-square", "143"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-play-circle", "144"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-ticket", "145"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-minus-square", "146"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-minus-square-o", "147"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-level-up", "148"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-level-down", "149"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-check-square", "14a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-pencil-square", "14b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-external-link-square", "14c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-share-square", "14d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-compass", "14e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-toggle-down", "150"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-caret-square-o-down", "150"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-toggle-up", "151"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-caret-square-o-up", "151"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-toggle-right", "152"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-caret-square-o-right", "152"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-euro", "153"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-eur", "153"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-gbp", "154"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-dollar", "155"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-usd", "155"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rupee", "156"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-inr", "156"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-cny", "157"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rmb", "157"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-yen", "157"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-jpy", "157"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-ruble", "158"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rouble", "158"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-rub", "158"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-won", "159"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-krw", "159"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bitcoin", "15a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-btc", "15a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-file", "15b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-file-text", "15c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-alpha-asc", "15d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-alpha-desc", "15e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-amount-asc", "160"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-amount-desc", "161"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-numeric-asc", "162"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sort-numeric-desc", "163"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-thumbs-up", "164"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-thumbs-down", "165"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-youtube-square", "166"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-youtube", "167"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-xing", "168"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-xing-square", "169"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-youtube-play", "16a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-dropbox", "16b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-stack-overflow", "16c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-instagram", "16d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-flickr", "16e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-adn", "170"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bitbucket", "171"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bitbucket-square", "172"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-tumblr", "173"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-tumblr-square", "174"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-long-arrow-down", "175"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-long-arrow-up", "176"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-long-arrow-left", "177"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-long-arrow-right", "178"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-apple", "179"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-windows", "17a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-android", "17b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-linux", "17c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-dribbble", "17d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-skype", "17e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-foursquare", "180"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-trello", "181"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-female", "182"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-male", "183"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-gittip", "184"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-sun-o", "185"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-moon-o", "186"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-archive", "187"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-bug", "188"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-vk", "189"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-weibo", "18a"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-renren", "18b"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-pagelines", "18c"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-stack-exchange", "18d"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-circle-o-right", "18e"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-arrow-circle-o-left", "190"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-toggle-left", "191"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-caret-square-o-left", "191"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-dot-circle-o", "192"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-wheelchair", "193"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-vimeo-square", "194"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-turkish-lira", "195"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-try", "195"))
        IconSelectionComboBox.Items.Add(New IconSelection("fa-plus-square-o", "196"))

        ' Selects the first entry whose Name equals the stored class name. If no name matches, the
        ' list keeps no selection.
        For cpt As Integer = 0 To IconSelectionComboBox.Items.Count - 1
            If IconSelectionComboBox.Items.Item(cpt).Name = m_jQButton.m_iconClassName Then
                IconSelectionComboBox.SelectedIndex = cpt
                Exit For
            End If
        Next

        ' The order of these five entries is a contract: m_textPos is stored as the index into
        ' this list, 0 for the first entry through 4 for the last.
        IconPositionSelection.Items.Clear()
        IconPositionSelection.Items.Add(ResMan.GetObject("RES_NO_TEXT"))
        IconPositionSelection.Items.Add(ResMan.GetObject("RES_INSIDE_BOTTOM"))
        IconPositionSelection.Items.Add(ResMan.GetObject("RES_INSIDE_TOP"))
        IconPositionSelection.Items.Add(ResMan.GetObject("RES_OUTSIDE_BOTTOM"))
        IconPositionSelection.Items.Add(ResMan.GetObject("RES_OUTSIDE_TOP"))
        ' Direct index assignment, so m_textPos must lie between 0 and 4.
        IconPositionSelection.SelectedIndex = m_jQButton.m_textPos

        ' Five entries for the icon size; m_iconSize is 1-based against this list.
        IconSizeSelection.Items.Clear()
        IconSizeSelection.Items.Add(ResMan.GetObject("RES_VERY_SMALL"))
        IconSizeSelection.Items.Add(ResMan.GetObject("RES_SMALL"))
        IconSizeSelection.Items.Add(ResMan.GetObject("RES_NORMAL"))
        IconSizeSelection.Items.Add(ResMan.GetObject("RES_BIG"))
        IconSizeSelection.Items.Add(ResMan.GetObject("RES_VERY_BIG"))
        ' For example, m_iconSize 3 selects index 2, the RES_NORMAL entry. The handler adds 1 back
        ' when writing.
        IconSizeSelection.SelectedIndex = m_jQButton.m_iconSize - 1

        ' Six entries with the custom size first. There is no RES_AUTO entry, so the size is
        ' matched by text in setButtonSizeSelectionIndex rather than by enum value.
        ButtonSizeSelection.Items.Clear()
        ButtonSizeSelection.Items.Add(ResMan.GetObject("RES_CUSTOM"))
        ButtonSizeSelection.Items.Add(ResMan.GetObject("RES_VERY_SMALL"))
        ButtonSizeSelection.Items.Add(ResMan.GetObject("RES_SMALL"))
        ButtonSizeSelection.Items.Add(ResMan.GetObject("RES_NORMAL"))
        ButtonSizeSelection.Items.Add(ResMan.GetObject("RES_BIG"))
        ButtonSizeSelection.Items.Add(ResMan.GetObject("RES_VERY_BIG"))
        ' Maps m_buttonSize to its label and selects it; see setButtonSizeSelectionIndex.
        setButtonSizeSelectionIndex()

        ' Shows the controls for the stored icon type and checks the matching radio button. The
        ' radios' CheckedChanged handlers return early here because the guard is still False.
        If m_jQButton.m_iconType = OBJjQIconButton.IconType.ICON Then
            IconPanel.Visible = True
            IconSizeSelection.Visible = True
            iconSizeLabel.Visible = True
            ImagePanel.Visible = False
            IconSelectionComboBox.Visible = True
            IconColorSelection.Visible = True

            ' All three radios are set explicitly, so the tab reflects the stored type even when
            ' it was reused for another button.
            LibraryRadio.Checked = True
            ImageRadio.Checked = False
            NoneRadio.Checked = False
        ElseIf m_jQButton.m_iconType = OBJjQIconButton.IconType.IMAGE Then
            IconPanel.Visible = True
            IconSizeSelection.Visible = True
            iconSizeLabel.Visible = True
            ImagePanel.Visible = True
            IconSelectionComboBox.Visible = False
            IconColorSelection.Visible = False

            LibraryRadio.Checked = False
            ImageRadio.Checked = True
            NoneRadio.Checked = False
        ElseIf m_jQButton.m_iconType = OBJjQIconButton.IconType.NONE Then
            IconPanel.Visible = False
            IconSizeSelection.Visible = False
            iconSizeLabel.Visible = False

            LibraryRadio.Checked = False
            ImageRadio.Checked = False
            NoneRadio.Checked = True
        End If

        ' Filled whatever the icon type is, so switching to image later starts from the stored
        ' path.
        txtFilename.Text = m_jQButton.m_iconImgSrc
    End Sub

    ''' <summary>
    ''' Selects the ButtonSizeSelection entry for m_buttonSize by matching localized text rather
    ''' than position. The enum value is turned into its resource string, then the list is searched
    ''' for that string.
    ''' </summary>
    Private Sub setButtonSizeSelectionIndex()
        Dim str As String = ""
        ' A value outside these cases leaves str empty.
        Select Case m_jQButton.m_buttonSize
            Case OBJjQIconButton.ButtonSize.CUSTOM
                str = ResMan.GetObject("RES_CUSTOM")
            Case OBJjQIconButton.ButtonSize.AUTO
                str = ResMan.GetObject("RES_AUTO")
            Case OBJjQIconButton.ButtonSize.VERY_SMALL
                str = ResMan.GetObject("RES_VERY_SMALL")
            Case OBJjQIconButton.ButtonSize.SMALL
                str = ResMan.GetObject("RES_SMALL")
            Case OBJjQIconButton.ButtonSize.NORMAL
                str = ResMan.GetObject("RES_NORMAL")
            Case OBJjQIconButton.ButtonSize.BIG
                str = ResMan.GetObject("RES_BIG")
            Case OBJjQIconButton.ButtonSize.VERY_BIG
                str = ResMan.GetObject("RES_VERY_BIG")
        End Select
        ' Defaults to 0, the custom entry. An empty str or RES_AUTO, which is not in the list,
        ' ends up selecting custom.
        Dim ind As Integer = 0
        For i As Integer = 0 To ButtonSizeSelection.Items.Count - 1
            ' Compares the list item with the string; the first equal item wins.
            If ButtonSizeSelection.Items.Item(i) = str Then
                ind = i
                Exit For
            End If
        Next
        ' Raises SelectedIndexChanged, which does nothing while the guard is False.
        ButtonSizeSelection.SelectedIndex = ind
    End Sub

    ''' <summary>
    ''' Reverse of setButtonSizeSelectionIndex. It turns the selected entry's localized text back
    ''' into a ButtonSize value and hands it to the button.
    ''' </summary>
    Private Sub setButtonSizeSelection()
        Dim str As String = ""
        Dim val As Integer = 0
        ' Reads the item at SelectedIndex, so a selection must exist. It is only called from the
        ' list's own SelectedIndexChanged handler.
        Dim obj As Object = ButtonSizeSelection.Items.Item(ButtonSizeSelection.SelectedIndex)

        ' Each case compares the item with a freshly read resource. If none matches, val stays 0.
        Select Case obj
            Case ResMan.GetObject("RES_CUSTOM")
                val = OBJjQIconButton.ButtonSize.CUSTOM
            Case ResMan.GetObject("RES_AUTO")
                val = OBJjQIconButton.ButtonSize.AUTO
            Case ResMan.GetObject("RES_VERY_SMALL")
                val = OBJjQIconButton.ButtonSize.VERY_SMALL
            Case ResMan.GetObject("RES_SMALL")
                val = OBJjQIconButton.ButtonSize.SMALL
            Case ResMan.GetObject("RES_NORMAL")
                val = OBJjQIconButton.ButtonSize.NORMAL
            Case ResMan.GetObject("RES_BIG")
                val = OBJjQIconButton.ButtonSize.BIG
            Case ResMan.GetObject("RES_VERY_BIG")
                val = OBJjQIconButton.ButtonSize.VERY_BIG
        End Select
        ' Goes through setButtonSize rather than the field, and the caller reads m_iconSize back
        ' afterwards.
        m_jQButton.setButtonSize(val)
    End Sub

    ''' <summary>
    ''' Enter commits the text, and Escape discards the edit.
    ''' </summary>
    Private Sub txtRaised_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRaised.KeyUp
        If (e.KeyCode = Windows.Forms.Keys.Enter) Then
            ' Reuses the commit logic with no sender or event arguments; that handler ignores
            ' both.
            txtRaised_LostFocus(Nothing, Nothing)
        End If
        ' Restores the stored label without writing anything, so no undo entry is pushed.
        If (e.KeyCode = Windows.Forms.Keys.Escape) Then
            txtRaised.Text = m_jQButton.m_jQueryDrawParameter.m_label
            ' Puts the caret after the restored text.
            txtRaised.SelectionStart = txtRaised.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' Reloads the stored label on entry, so any text left in the box from an earlier state is
    ''' replaced before editing.
    ''' </summary>
    Private Sub txtRaised_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaised.GotFocus
        txtRaised.Text = m_jQButton.m_jQueryDrawParameter.m_label
    End Sub

    ''' <summary>
    ''' Commits the typed label. Leaving the box with unchanged text records nothing.
    ''' </summary>
    Private Sub txtRaised_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRaised.LostFocus
        ' Any exception from the undo push, the write or the redraw is caught and ignored, leaving
        ' the tab as it is.
        Try
            ' An equal label takes the empty branch, so tabbing through the box never creates an
            ' undo entry.
            If m_jQButton.m_jQueryDrawParameter.m_label = txtRaised.Text Then
            Else
                ' Pushed before the label is written, as in the other handlers, so the undo entry
                ' is recorded ahead of the change.
                m_kernel.PushUndoModifyObject(m_objwrp, False)
                m_jQButton.m_jQueryDrawParameter.m_label = txtRaised.Text
                RedrawObject()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Turns rounded corners on or off and shows or hides the radius box to match.
    ''' </summary>
    Private Sub CheckRoundedCorners_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckRoundedCorners.CheckedChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_jQueryDrawParameter.m_data_roundedcorners = CheckRoundedCorners.Checked
        ' Gives a zero radius a starting value of 9. This also happens when the box is being
        ' unchecked, and setting Value raises BorderRadiusNumericUpDown_ValueChanged, which pushes
        ' a second undo entry and writes m_border_radius = 9 before this handler redraws.
        If BorderRadiusNumericUpDown.Value = 0 Then
            BorderRadiusNumericUpDown.Value = 9
        End If
        BorderRadiusNumericUpDown.Visible = CheckRoundedCorners.Checked
        RedrawObject()
    End Sub

    ''' <summary>
    ''' Shadow only needs regeneration, so RedrawPage is used and no size change is reported.
    ''' </summary>
    Private Sub CheckShadow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckShadow.CheckedChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_jQueryDrawParameter.m_data_shadow = CheckShadow.Checked
        RedrawPage()
    End Sub

    ''' <summary>
    ''' Writes the button's disabled flag, then regenerates without a size change.
    ''' </summary>
    Private Sub CheckDisabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDisabled.CheckedChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_disabled = CheckDisabled.Checked
        RedrawPage()
    End Sub


    ''' <summary>
    ''' Takes the icon name raised by the icon control and redraws with a size change.
    ''' </summary>
    Private Sub UCjQueryIcon_IconChanged(ByVal value As System.String) Handles UCjQueryIcon.IconChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_jQueryDrawParameter.m_data_icon = value
        ' Cleared together with the name change, so whatever it held for the previous icon is not
        ' kept.
        m_jQButton.m_Icon = Nothing
        RedrawObject()
    End Sub

    ''' <summary>
    ''' Writes the position string raised by the position control; a size change is reported, since
    ''' the icon position can affect the button's layout.
    ''' </summary>
    Private Sub UCjQueryIconPos_IconPositionChanged(ByVal value As System.String) Handles UCjQueryIconPos.IconPositionChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_jQueryDrawParameter.m_data_iconpos = value
        RedrawObject()
    End Sub

    ''' <summary>
    ''' Mini is one of the three flags redrawn through RedrawPage.
    ''' </summary>
    Private Sub CheckMini_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMini.CheckedChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_jQueryDrawParameter.m_data_mini = CheckMini.Checked
        RedrawPage()
    End Sub

    ''' <summary>
    ''' Unlike the button shadow, the icon shadow goes through RedrawObject, so a size change is
    ''' reported as well.
    ''' </summary>
    Private Sub CheckIconShadow_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckIconShadow.CheckedChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_jQueryDrawParameter.m_data_iconshadow = CheckIconShadow.Checked
        RedrawObject()
    End Sub

    ''' <summary>
    ''' Copies the chosen button color into m_Color and reports a property change only.
    ''' </summary>
    Private Sub UCStyleCSS1_SettingChanged() Handles UCStyleCSS1.SettingChanged
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_Color = UCStyleCSS1.Couleur
        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' Edits the label font through the kernel's font dialog, starting from the current font's
    ''' color string. The undo entry is pushed before the dialog opens, so one is recorded even if
    ''' the dialog changes nothing.
    ''' </summary>
    Private Sub ButPrjH1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButPrjH1.Click
        Dim objlogfont As CLogFont = m_jQButton.m_textFont
        Dim fntchoose As New LMWebCreatorKernelRes11.FormChooseFont(m_kernel)

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' The dialog receives the font's color string directly; the font object is then assigned
        ' back to m_textFont.
        fntchoose.ChooseFontStr(objlogfont.fontcolorStr)

        m_jQButton.m_textFont = objlogfont
        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' Records an undo entry and regenerates without writing any field.
    ''' </summary>
    Private Sub UcLibColorActive_SettingChanged()
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' Draws one entry of the icon list in a 16-point font named FontAwesome. This event is raised
    ''' only when the combo is owner-drawn.
    ''' </summary>
    Private Sub IconSelectionComboBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles IconSelectionComboBox.DrawItem
        ' The background, including the highlight of the selected entry, is drawn even when there
        ' is no item.
        e.DrawBackground()
        ' A new font is made for each item drawn and disposed at the end, so no font is held
        ' between paints.
        Dim f As New Font("FontAwesome", 16, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ' Index -1 occurs when there is no entry to draw, for example the edit area with no
        ' selection; only the background is drawn then.
        If e.Index <> -1 Then
            ' Draws the item's ToString text in black, 2 pixels below the top of its bounds.
            e.Graphics.DrawString(IconSelectionComboBox.Items.Item(e.Index).ToString, f, Brushes.Black, e.Bounds.X, e.Bounds.Y + 2)
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the selected entry's Name as the icon class. The guard keeps the selection made
    ''' during filling from being written back.
    ''' </summary>
    Private Sub IconSelectionComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IconSelectionComboBox.SelectedIndexChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' Aliases that share a code, such as fa-cog and fa-gear, are stored under the name the
        ' user picked.
        m_jQButton.m_iconClassName = IconSelectionComboBox.SelectedItem.Name
        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' Writes the icon color, with the same guard as the other setting handlers.
    ''' </summary>
    Private Sub IconColorSelection_SettingChanged() Handles IconColorSelection.SettingChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_iconColor = IconColorSelection.Couleur
        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' Stores the position as the list index, the same 0-based order that FilljQButtonTab relies on
    ''' when it reads m_textPos.
    ''' </summary>
    Private Sub IconPositionSelection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IconPositionSelection.SelectedIndexChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_jQButton.m_textPos = IconPositionSelection.SelectedIndex
        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' Writes the icon size through setIconSize and redraws with a size change.
    ''' </summary>
    Private Sub IconSizeSelection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IconSizeSelection.SelectedIndexChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' Converts back to the 1-based value: the RES_NORMAL entry at index 2 becomes 3.
        m_jQButton.setIconSize(IconSizeSelection.SelectedIndex + 1)
        RedrawObject()
    End Sub

    ''' <summary>
    ''' Lets the user pick an image for the icon. It is also called from ImageRadio_CheckedChanged
    ''' when no image is set yet.
    ''' </summary>
    Private Sub butFNSelUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFNSelUp.Click
        Dim strfilename As String
        ' Starts the picker at the current path. The third argument is passed as True.
        strfilename = OpenFile.GetImageFile(Me, txtFilename.Text, True)
        ' An empty result means no file was chosen, and nothing changes.
        If strfilename = "" Then Exit Sub

        ' Picking the file already shown is not an edit, so no undo entry is pushed.
        If strfilename = txtFilename.Text Then Exit Sub

        ' The undo entry comes before both the text box and the button are updated.
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        txtFilename.Text = strfilename

        m_jQButton.m_iconImgSrc = txtFilename.Text

        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
        m_jQButton.ReGenerate()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both on the radio being unchecked and on the one being checked. Acting
    ''' only when Checked is True gives one undo entry per switch.
    ''' </summary>
    Private Sub LibraryRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LibraryRadio.CheckedChanged
        If Not m_blnInitDone Then Exit Sub

        ' Shows the icon library controls, hides the image panel, then stores ICON and
        ' regenerates.
        If LibraryRadio.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            IconPanel.Visible = True
            IconSizeSelection.Visible = True
            iconSizeLabel.Visible = True
            ImagePanel.Visible = False
            IconSelectionComboBox.Visible = True
            IconColorSelection.Visible = True
            m_jQButton.m_iconType = OBJjQIconButton.IconType.ICON
            m_kernel.ReflectPropertyChange(m_objwrp.objectname)
            m_jQButton.ReGenerate()
        End If
    End Sub

    ''' <summary>
    ''' Switches to an image icon: shows the image panel, hides the library combo and color picker,
    ''' then stores IMAGE and regenerates.
    ''' </summary>
    Private Sub ImageRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageRadio.CheckedChanged
        If Not m_blnInitDone Then Exit Sub

        If ImageRadio.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            IconPanel.Visible = True
            IconSizeSelection.Visible = True
            iconSizeLabel.Visible = True
            ImagePanel.Visible = True
            IconSelectionComboBox.Visible = False
            IconColorSelection.Visible = False
            m_jQButton.m_iconType = OBJjQIconButton.IconType.IMAGE
            m_kernel.ReflectPropertyChange(m_objwrp.objectname)
            m_jQButton.ReGenerate()

            ' When no image is set yet, the picker opens right away. If it is cancelled, the type
            ' stays IMAGE with an empty source.
            If m_jQButton.m_iconImgSrc = "" Then
                butFNSelUp_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the whole icon panel and size controls and stores NONE. The stored icon name, color
    ''' and image path are kept for a later switch back.
    ''' </summary>
    Private Sub NoneRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoneRadio.CheckedChanged
        If Not m_blnInitDone Then Exit Sub

        If NoneRadio.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            IconPanel.Visible = False
            IconSizeSelection.Visible = False
            iconSizeLabel.Visible = False
            m_jQButton.m_iconType = OBJjQIconButton.IconType.NONE
            m_kernel.ReflectPropertyChange(m_objwrp.objectname)
            m_jQButton.ReGenerate()
        End If
    End Sub

    ''' <summary>
    ''' Applies the chosen button size, then realigns the icon size list and the kernel's floating
    ''' boxes.
    ''' </summary>
    Private Sub ButtonSizeSelection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSizeSelection.SelectedIndexChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' Requires a selection, which holds here because the event follows an index change.
        setButtonSizeSelection()
        ' Reads m_iconSize back after setButtonSize, so the icon list follows any change that call
        ' made. The guard is True now, so if the index moves,
        ' IconSizeSelection_SelectedIndexChanged pushes its own undo entry and redraws.
        IconSizeSelection.SelectedIndex = m_jQButton.m_iconSize - 1
        RedrawObject()
        ' Called after the redraw, so the floating boxes are placed for the button's new size.
        m_kernel.PlaceFloatingBoxs()
    End Sub

    ''' <summary>
    ''' Writes the corner radius and redraws with a size change. Setting Value from
    ''' CheckRoundedCorners_CheckedChanged also lands here once the guard is True.
    ''' </summary>
    Private Sub BorderRadiusNumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorderRadiusNumericUpDown.ValueChanged
        If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' The control's Value is assigned straight to m_border_radius.
        m_jQButton.m_jQueryDrawParameter.m_border_radius = BorderRadiusNumericUpDown.Value
        RedrawObject()
        m_kernel.PlaceFloatingBoxs()
    End Sub

    ''' <summary>
    ''' Pairs a display text with a value; ToString returns the text, so a list holding cItem
    ''' entries shows the text.
    ''' </summary>
    Public Class cItem
        Public text As String
        Public value As String

        Public Overrides Function ToString() As String
            Return text
        End Function

        Sub New(ByVal t As String, ByVal v As String)
            text = t
            value = v
        End Sub
    End Class

End Class
