' Stand-in of the host program's user controls and tabs (LMWebCreatorKernelRes11), not the host
' itself: plain controls that show their value and raise their event on a user's change only.
Imports LMHypKernelWrp11

Namespace LMWebCreatorKernelRes11
    ''' <summary>A drop-down list whose event is raised when the user, not the code, picks.</summary>
    Public Class UCPickList
        Inherits UserControl
        Protected m_combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
        Private m_filling As Boolean

        Public Sub New()
            Controls.Add(m_combo)
            AddHandler m_combo.SelectedIndexChanged, Sub()
                                                        If Not m_filling Then OnPicked(CStr(m_combo.SelectedItem))
                                                    End Sub
        End Sub

        Protected Overridable Sub OnPicked(ByVal value As String)
        End Sub

        Protected Sub Fill(ByVal values As String())
            m_filling = True
            m_combo.Items.Clear()
            m_combo.Items.AddRange(values)
            m_filling = False
        End Sub

        Protected Sub Pick(ByVal value As String)
            m_filling = True
            m_combo.SelectedItem = value
            m_filling = False
        End Sub
    End Class

    ''' <summary>The palette colour chooser.</summary>
    Public Class UCLibColorCombo
        Inherits UCPickList
        Public Event SettingChanged()
        Public CheckBoxTrans As Boolean
        Public HideTrans As Boolean
        Public NoPalette As Boolean
        Public ComboOffsetX As Integer
        Public LabelOffsetX As Integer
        Private m_couleur As String = ""
        Private m_caption As New Label

        Public Sub New()
            m_combo.Dock = DockStyle.None
            Controls.Add(m_caption)
        End Sub

        ''' <summary>The caption, shown at LabelOffsetX before the list at ComboOffsetX.</summary>
        Public Overrides Property Text As String
            Get
                Return m_caption.Text
            End Get
            Set(ByVal value As String)
                m_caption.Text = value
            End Set
        End Property

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            If m_caption Is Nothing Then Exit Sub ' laid out once from the base constructor
            m_caption.SetBounds(LabelOffsetX, 3, ComboOffsetX - LabelOffsetX, Height - 3)
            m_combo.SetBounds(ComboOffsetX, 0, Width - ComboOffsetX, Height)
        End Sub

        Public Sub Init(ByVal kernel As CLMKernel)
            Fill(kernel.GetPaletteNames())
            Pick(m_couleur)
        End Sub

        Public Property Couleur As String
            Get
                Return m_couleur
            End Get
            Set(ByVal value As String)
                m_couleur = value
                Pick(value)
            End Set
        End Property

        Protected Overrides Sub OnPicked(ByVal value As String)
            m_couleur = value
            RaiseEvent SettingChanged()
        End Sub
    End Class

    ''' <summary>The jQuery Mobile icon chooser.</summary>
    Public Class UCjQueryIcon
        Inherits UCPickList
        Public Event IconChanged(ByVal value As String)

        Public Sub Init()
            Fill(New String() {"None", "arrow-l", "arrow-r", "arrow-u", "arrow-d", "delete", "plus", "minus", "check", "gear", "refresh", "forward", "back", "grid", "star", "alert", "info", "home", "search"})
        End Sub

        Public Sub SelectIcon(ByVal name As String)
            Pick(name)
        End Sub

        Protected Overrides Sub OnPicked(ByVal value As String)
            RaiseEvent IconChanged(value)
        End Sub

        ''' <summary>A Font Awesome icon: its class name and its glyph's code after U+F000.</summary>
        Public Class IconSelection
            Public Name As String
            Public Code As String

            Public Sub New(ByVal name As String, ByVal code As String)
                Me.Name = name
                Me.Code = code
            End Sub

            Public Overrides Function ToString() As String
                Return ChrW(&HF000 + Convert.ToInt32(Code, 16))
            End Function
        End Class
    End Class

    ''' <summary>The jQuery Mobile icon position chooser.</summary>
    Public Class UCjQueryIconPos
        Inherits UCPickList
        Public Event IconPositionChanged(ByVal value As String)

        Public Sub Init()
            Fill(New String() {"left", "right", "top", "bottom", "notext"})
        End Sub

        Public Sub SelectIconPosition(ByVal position As String)
            Pick(position)
        End Sub

        Protected Overrides Sub OnPicked(ByVal value As String)
            RaiseEvent IconPositionChanged(value)
        End Sub
    End Class

    ''' <summary>Shows the object's kind and name.</summary>
    Public Class UCManageNameAndAlt
        Inherits Label

        Public Sub Init(ByVal kernel As CLMKernel, ByVal obj As CLMObject, ByVal presetName As String)
            Text = presetName & ": " & obj.objectname
        End Sub
    End Class

    ''' <summary>The host's options tab: the object's kind and name.</summary>
    Public Class TabOptions
        Inherits Label

        Public Sub Init(ByVal obj As CLMObject, ByVal presetName As String)
            Text = presetName & ": " & obj.objectname
        End Sub
    End Class

    ''' <summary>The host's actions tab: the object's events.</summary>
    Public Class TabActions
        Inherits ListBox

        Public Sub Init(ByVal obj As CLMObject, ByVal name As String, ByVal a As Boolean, ByVal b As Boolean, ByVal actions As String(), ByVal descriptions As String())
            Items.Clear()
            For i As Integer = 0 To actions.Length - 1
                Items.Add(actions(i) & ": " & descriptions(i))
            Next
        End Sub
    End Class

    ''' <summary>The host's position tab: the object's size and margins.</summary>
    Public Class TabPosition
        Inherits Label

        Public Sub InitTP(ByVal obj As CLMObject, ParamArray flags As Boolean())
            Text = "w " & obj.w & ", h " & obj.h & ", margins " & obj.margin_left & " " & obj.margin_top & " " & obj.margin_right & " " & obj.margin_bottom & If(obj.floating <> 0, ", floating", "")
        End Sub
    End Class
End Namespace
