Partial Class TabjQIconButton
    Inherits System.Windows.Forms.UserControl

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtRaised As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckShadow As System.Windows.Forms.CheckBox
    Friend WithEvents CheckRoundedCorners As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDisabled As System.Windows.Forms.CheckBox
    Friend WithEvents CheckIconShadow As System.Windows.Forms.CheckBox
    Friend WithEvents CheckMini As System.Windows.Forms.CheckBox
    Friend WithEvents UcManageNameAndAlt1 As LMWebCreatorKernelRes11.UCManageNameAndAlt
    Friend WithEvents UCjQueryIcon As LMWebCreatorKernelRes11.UCjQueryIcon
    Friend WithEvents UCjQueryIconPos As LMWebCreatorKernelRes11.UCjQueryIconPos
    Friend WithEvents ButPrjH1 As System.Windows.Forms.Button
    Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
    Public WithEvents IconColorSelection As LMWebCreatorKernelRes11.UCLibColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents IconPositionSelection As System.Windows.Forms.ComboBox
    Friend WithEvents IconSizeSelection As System.Windows.Forms.ComboBox
    Friend WithEvents IconPanel As System.Windows.Forms.Panel
    Friend WithEvents ImagePanel As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LibraryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ImageRadio As System.Windows.Forms.RadioButton
    Friend WithEvents txtFilename As LMUtilRes11.LMPathBox
    Friend WithEvents butFNSelUp As System.Windows.Forms.Button
    Friend WithEvents IconSelectionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonSizeSelection As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents iconSizeLabel As System.Windows.Forms.Label
    Friend WithEvents LmShadowLine1 As LMUtilRes11.LMShadowLine
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LmShadowLine2 As LMUtilRes11.LMShadowLine
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LmShadowLine3 As LMUtilRes11.LMShadowLine
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LmShadowLine4 As LMUtilRes11.LMShadowLine
    Friend WithEvents NoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents BorderRadiusNumericUpDown As System.Windows.Forms.NumericUpDown
    Public WithEvents UCStyleCSS1 As LMWebCreatorKernelRes11.UCLibColorCombo

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TabjQIconButton))
        Me.txtRaised = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CheckShadow = New System.Windows.Forms.CheckBox
        Me.CheckRoundedCorners = New System.Windows.Forms.CheckBox
        Me.CheckDisabled = New System.Windows.Forms.CheckBox
        Me.CheckIconShadow = New System.Windows.Forms.CheckBox
        Me.CheckMini = New System.Windows.Forms.CheckBox
        Me.ButPrjH1 = New System.Windows.Forms.Button
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.IconPositionSelection = New System.Windows.Forms.ComboBox
        Me.IconSizeSelection = New System.Windows.Forms.ComboBox
        Me.IconPanel = New System.Windows.Forms.Panel
        Me.IconColorSelection = New LMWebCreatorKernelRes11.UCLibColorCombo
        Me.IconSelectionComboBox = New System.Windows.Forms.ComboBox
        Me.ImagePanel = New System.Windows.Forms.Panel
        Me.txtFilename = New LMUtilRes11.LMPathBox
        Me.butFNSelUp = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LibraryRadio = New System.Windows.Forms.RadioButton
        Me.ImageRadio = New System.Windows.Forms.RadioButton
        Me.ButtonSizeSelection = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.iconSizeLabel = New System.Windows.Forms.Label
        Me.UCStyleCSS1 = New LMWebCreatorKernelRes11.UCLibColorCombo
        Me.UCjQueryIconPos = New LMWebCreatorKernelRes11.UCjQueryIconPos
        Me.UCjQueryIcon = New LMWebCreatorKernelRes11.UCjQueryIcon
        Me.UcManageNameAndAlt1 = New LMWebCreatorKernelRes11.UCManageNameAndAlt
        Me.LmShadowLine1 = New LMUtilRes11.LMShadowLine
        Me.Label4 = New System.Windows.Forms.Label
        Me.LmShadowLine2 = New LMUtilRes11.LMShadowLine
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.LmShadowLine3 = New LMUtilRes11.LMShadowLine
        Me.Label10 = New System.Windows.Forms.Label
        Me.LmShadowLine4 = New LMUtilRes11.LMShadowLine
        Me.NoneRadio = New System.Windows.Forms.RadioButton
        Me.BorderRadiusNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.IconPanel.SuspendLayout()
        Me.ImagePanel.SuspendLayout()
        CType(Me.BorderRadiusNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtRaised
        '
        resources.ApplyResources(Me.txtRaised, "txtRaised")
        Me.txtRaised.Name = "txtRaised"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'CheckShadow
        '
        resources.ApplyResources(Me.CheckShadow, "CheckShadow")
        Me.CheckShadow.Name = "CheckShadow"
        Me.CheckShadow.UseVisualStyleBackColor = True
        '
        'CheckRoundedCorners
        '
        resources.ApplyResources(Me.CheckRoundedCorners, "CheckRoundedCorners")
        Me.CheckRoundedCorners.Name = "CheckRoundedCorners"
        Me.CheckRoundedCorners.UseVisualStyleBackColor = True
        '
        'CheckDisabled
        '
        resources.ApplyResources(Me.CheckDisabled, "CheckDisabled")
        Me.CheckDisabled.Name = "CheckDisabled"
        Me.CheckDisabled.UseVisualStyleBackColor = True
        '
        'CheckIconShadow
        '
        resources.ApplyResources(Me.CheckIconShadow, "CheckIconShadow")
        Me.CheckIconShadow.Name = "CheckIconShadow"
        Me.CheckIconShadow.UseVisualStyleBackColor = True
        '
        'CheckMini
        '
        resources.ApplyResources(Me.CheckMini, "CheckMini")
        Me.CheckMini.Name = "CheckMini"
        Me.CheckMini.UseVisualStyleBackColor = True
        '
        'ButPrjH1
        '
        resources.ApplyResources(Me.ButPrjH1, "ButPrjH1")
        Me.ButPrjH1.ImageList = Me.ImageUtilList
        Me.ButPrjH1.Name = "ButPrjH1"
        Me.ButPrjH1.UseVisualStyleBackColor = True
        '
        'ImageUtilList
        '
        Me.ImageUtilList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageUtilList.ImageStream = CType(resources.GetObject("ImageUtilList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUtilList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageUtilList.Images.SetKeyName(0, "font.bmp")
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'IconPositionSelection
        '
        Me.IconPositionSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IconPositionSelection.FormattingEnabled = True
        resources.ApplyResources(Me.IconPositionSelection, "IconPositionSelection")
        Me.IconPositionSelection.Name = "IconPositionSelection"
        '
        'IconSizeSelection
        '
        Me.IconSizeSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IconSizeSelection.FormattingEnabled = True
        resources.ApplyResources(Me.IconSizeSelection, "IconSizeSelection")
        Me.IconSizeSelection.Name = "IconSizeSelection"
        '
        'IconPanel
        '
        Me.IconPanel.Controls.Add(Me.IconColorSelection)
        Me.IconPanel.Controls.Add(Me.IconSelectionComboBox)
        Me.IconPanel.Controls.Add(Me.ImagePanel)
        Me.IconPanel.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.IconPanel, "IconPanel")
        Me.IconPanel.Name = "IconPanel"
        '
        'IconColorSelection
        '
        Me.IconColorSelection.CheckBoxTrans = False
        Me.IconColorSelection.ComboOffsetX = 64
        Me.IconColorSelection.Couleur = "GlobalColor1"
        resources.ApplyResources(Me.IconColorSelection, "IconColorSelection")
        Me.IconColorSelection.HideTrans = False
        Me.IconColorSelection.LabelOffsetX = 0
        Me.IconColorSelection.Name = "IconColorSelection"
        Me.IconColorSelection.NoPalette = False
        '
        'IconSelectionComboBox
        '
        Me.IconSelectionComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.IconSelectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.IconSelectionComboBox, "IconSelectionComboBox")
        Me.IconSelectionComboBox.FormattingEnabled = True
        Me.IconSelectionComboBox.Name = "IconSelectionComboBox"
        '
        'ImagePanel
        '
        Me.ImagePanel.Controls.Add(Me.txtFilename)
        Me.ImagePanel.Controls.Add(Me.butFNSelUp)
        resources.ApplyResources(Me.ImagePanel, "ImagePanel")
        Me.ImagePanel.Name = "ImagePanel"
        '
        'txtFilename
        '
        resources.ApplyResources(Me.txtFilename, "txtFilename")
        Me.txtFilename.Name = "txtFilename"
        '
        'butFNSelUp
        '
        resources.ApplyResources(Me.butFNSelUp, "butFNSelUp")
        Me.butFNSelUp.Name = "butFNSelUp"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'LibraryRadio
        '
        resources.ApplyResources(Me.LibraryRadio, "LibraryRadio")
        Me.LibraryRadio.Name = "LibraryRadio"
        Me.LibraryRadio.TabStop = True
        Me.LibraryRadio.UseVisualStyleBackColor = True
        '
        'ImageRadio
        '
        resources.ApplyResources(Me.ImageRadio, "ImageRadio")
        Me.ImageRadio.Name = "ImageRadio"
        Me.ImageRadio.TabStop = True
        Me.ImageRadio.UseVisualStyleBackColor = True
        '
        'ButtonSizeSelection
        '
        Me.ButtonSizeSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ButtonSizeSelection.FormattingEnabled = True
        resources.ApplyResources(Me.ButtonSizeSelection, "ButtonSizeSelection")
        Me.ButtonSizeSelection.Name = "ButtonSizeSelection"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'iconSizeLabel
        '
        resources.ApplyResources(Me.iconSizeLabel, "iconSizeLabel")
        Me.iconSizeLabel.Name = "iconSizeLabel"
        '
        'UCStyleCSS1
        '
        Me.UCStyleCSS1.CheckBoxTrans = False
        Me.UCStyleCSS1.ComboOffsetX = 64
        Me.UCStyleCSS1.Couleur = "GlobalColor1"
        resources.ApplyResources(Me.UCStyleCSS1, "UCStyleCSS1")
        Me.UCStyleCSS1.HideTrans = False
        Me.UCStyleCSS1.LabelOffsetX = 0
        Me.UCStyleCSS1.Name = "UCStyleCSS1"
        Me.UCStyleCSS1.NoPalette = False
        '
        'UCjQueryIconPos
        '
        resources.ApplyResources(Me.UCjQueryIconPos, "UCjQueryIconPos")
        Me.UCjQueryIconPos.Name = "UCjQueryIconPos"
        '
        'UCjQueryIcon
        '
        resources.ApplyResources(Me.UCjQueryIcon, "UCjQueryIcon")
        Me.UCjQueryIcon.Name = "UCjQueryIcon"
        '
        'UcManageNameAndAlt1
        '
        resources.ApplyResources(Me.UcManageNameAndAlt1, "UcManageNameAndAlt1")
        Me.UcManageNameAndAlt1.Name = "UcManageNameAndAlt1"
        '
        'LmShadowLine1
        '
        resources.ApplyResources(Me.LmShadowLine1, "LmShadowLine1")
        Me.LmShadowLine1.Name = "LmShadowLine1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'LmShadowLine2
        '
        resources.ApplyResources(Me.LmShadowLine2, "LmShadowLine2")
        Me.LmShadowLine2.Name = "LmShadowLine2"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'LmShadowLine3
        '
        resources.ApplyResources(Me.LmShadowLine3, "LmShadowLine3")
        Me.LmShadowLine3.Name = "LmShadowLine3"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'LmShadowLine4
        '
        resources.ApplyResources(Me.LmShadowLine4, "LmShadowLine4")
        Me.LmShadowLine4.Name = "LmShadowLine4"
        '
        'NoneRadio
        '
        resources.ApplyResources(Me.NoneRadio, "NoneRadio")
        Me.NoneRadio.Name = "NoneRadio"
        Me.NoneRadio.TabStop = True
        Me.NoneRadio.UseVisualStyleBackColor = True
        '
        'BorderRadiusNumericUpDown
        '
        resources.ApplyResources(Me.BorderRadiusNumericUpDown, "BorderRadiusNumericUpDown")
        Me.BorderRadiusNumericUpDown.Name = "BorderRadiusNumericUpDown"
        '
        'TabjQIconButton
        '
        Me.Controls.Add(Me.BorderRadiusNumericUpDown)
        Me.Controls.Add(Me.NoneRadio)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LmShadowLine4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ImageRadio)
        Me.Controls.Add(Me.LmShadowLine3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LmShadowLine2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LmShadowLine1)
        Me.Controls.Add(Me.iconSizeLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.IconSizeSelection)
        Me.Controls.Add(Me.ButtonSizeSelection)
        Me.Controls.Add(Me.LibraryRadio)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.IconPanel)
        Me.Controls.Add(Me.ButPrjH1)
        Me.Controls.Add(Me.IconPositionSelection)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UCStyleCSS1)
        Me.Controls.Add(Me.UCjQueryIconPos)
        Me.Controls.Add(Me.UCjQueryIcon)
        Me.Controls.Add(Me.UcManageNameAndAlt1)
        Me.Controls.Add(Me.CheckIconShadow)
        Me.Controls.Add(Me.CheckMini)
        Me.Controls.Add(Me.CheckDisabled)
        Me.Controls.Add(Me.CheckShadow)
        Me.Controls.Add(Me.txtRaised)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CheckRoundedCorners)
        resources.ApplyResources(Me, "$this")
        Me.Name = "TabjQIconButton"
        Me.IconPanel.ResumeLayout(False)
        Me.IconPanel.PerformLayout()
        Me.ImagePanel.ResumeLayout(False)
        CType(Me.BorderRadiusNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
