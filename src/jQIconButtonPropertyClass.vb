' Exposes an icon button's settings to a Windows Forms PropertyGrid, hiding four inherited link
' and event properties and adding a localized ButtonSize choice. Init loads seven localized size
' names into m_ResButtonSize. The ButtonSize getter, its setter and the nested ButtonSizeChoice
' converter all index that shared array, so Init must run before the grid reads them. Setting a
' size records an undo step, applies it to the wrapped button, tells the kernel of the size change
' and regenerates the button. Editing Width or Height first switches the size to custom.
Imports LMWebCreatorKernelRes11
Imports System.Resources
Public Class jQIconButtonPropertyClass
    Inherits ClassBasePropertiesObject
    Sub New(ByVal objet As LMHypKernelWrp11.CLMObject, ByVal manobjet As KernelManageObject.CLMManageObject)
        SetObjectBase(objet)
        ' The manager object is kept as the button whose size this class reads and changes.
        m_jQButton = manobjet
    End Sub
    Dim m_jQButton As OBJjQIconButton = Nothing
    ''' <summary>
    ''' Reads the size names from the strings resources embedded in this class's own assembly.
    ''' </summary>
    Dim m_ResMan As New ResourceManager("ElleTo.strings", Me.GetType.Assembly)

    Public Overridable Overloads Sub Init(ByVal kernel As Object, ByVal propertygrid As System.Windows.Forms.PropertyGrid)
        MyBase.Init(kernel, propertygrid)

        ' These seven entries are in the order the ButtonSize setter matches them, from custom at
        ' index 0 to very big at index 6.
        m_ResButtonSize(0) = m_ResMan.GetString("RES_CUSTOM")
        m_ResButtonSize(1) = m_ResMan.GetString("RES_AUTO")
        m_ResButtonSize(2) = m_ResMan.GetString("RES_VERY_SMALL")
        m_ResButtonSize(3) = m_ResMan.GetString("RES_SMALL")
        m_ResButtonSize(4) = m_ResMan.GetString("RES_NORMAL")
        m_ResButtonSize(5) = m_ResMan.GetString("RES_BIG")
        m_ResButtonSize(6) = m_ResMan.GetString("RES_VERY_BIG")
    End Sub

    ''' <summary>
    ''' Redeclared read-only and not browsable so the grid hides these inherited settings, while
    ''' reading still returns the base values.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Overloads ReadOnly Property Link() As CLink
        Get
            Return MyBase.Link
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> Public Overloads ReadOnly Property ToolTip() As String
        Get
            Return MyBase.ToolTip
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> Public Overloads ReadOnly Property RollOver() As String
        Get
            Return MyBase.RollOver
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> Public Overloads ReadOnly Property Event_Action() As String
        Get
            Return MyBase.Event_Action
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> Public Overloads Property Width() As String
        Get
            Return MyBase.Width
        End Get
        Set(ByVal Value As String)
            ' Switching to custom before storing the width keeps a hand-set dimension from being
            ' overridden by a preset size; this switch also records undo and regenerates the
            ' button.
            ButtonSize = m_ResButtonSize(0)
            MyBase.Width = Value

        End Set
    End Property

    <System.ComponentModel.Browsable(True)> Public Overloads Property Height() As String
        Get
            Return MyBase.Height
        End Get
        Set(ByVal Value As String)
            ' As with Width, the size becomes custom before the height is stored.
            ButtonSize = m_ResButtonSize(0)
            MyBase.Height = Value

        End Set
    End Property

    <GlobalizedCategoryAttribute("CAT_DIMENSIONS"), System.ComponentModel.TypeConverter(GetType(ButtonSizeChoice))> _
        Public Property ButtonSize() As String

        Get
            ' The names run CUSTOM, AUTO, VERY_SMALL, SMALL.. and the enum VERY_SMALL (= CUSTOM),
            ' AUTO, SMALL..: from SMALL on, a size's name stands one place after its value.
            Return m_ResButtonSize(If(m_jQButton.m_buttonSize >= OBJjQIconButton.ButtonSize.SMALL, m_jQButton.m_buttonSize + 1, m_jQButton.m_buttonSize))
        End Get

        Set(ByVal Value As String)
            ' The undo snapshot is taken before anything changes, so undoing restores the previous
            ' size.
            m_kernel.PushUndoModifyObject(m_object, True)
            ' -1 marks no match: a string that is not one of the seven names leaves it there, and
            ' no size is applied.
            Dim s As OBJjQIconButton.ButtonSize = -1
            If Value = m_ResButtonSize(0) Then
                s = OBJjQIconButton.ButtonSize.CUSTOM
            ElseIf Value = m_ResButtonSize(1) Then
                s = OBJjQIconButton.ButtonSize.AUTO
            ElseIf Value = m_ResButtonSize(2) Then
                s = OBJjQIconButton.ButtonSize.VERY_SMALL
            ElseIf Value = m_ResButtonSize(3) Then
                s = OBJjQIconButton.ButtonSize.SMALL
            ElseIf Value = m_ResButtonSize(4) Then
                s = OBJjQIconButton.ButtonSize.NORMAL
            ElseIf Value = m_ResButtonSize(5) Then
                s = OBJjQIconButton.ButtonSize.BIG
            ElseIf Value = m_ResButtonSize(6) Then
                s = OBJjQIconButton.ButtonSize.VERY_BIG
            End If

            If s >= 0 Then
                m_jQButton.setButtonSize(s)
                ' The kernel is told of the new size by object name before the button regenerates
                ' its output.
                m_kernel.ReflectSizeChange(m_object.objectname)
                m_jQButton.ReGenerate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Seven entries, indices 0 to 6, filled by Init.
    ''' </summary>
    Dim m_ResButtonSize(6) As String

    ''' <summary>
    ''' Drop-down converter for ButtonSize; because the standard values are exclusive, only the
    ''' listed names can be chosen, not typed text.
    ''' </summary>
    Public Class ButtonSizeChoice
        Inherits System.ComponentModel.StringConverter

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Dim optionObj As jQIconButtonPropertyClass
            ' With several objects selected, the grid passes an array, and the first object's
            ' names supply the list.
            If TypeOf context.Instance Is Array Then
                Dim arr As Array = context.Instance
                optionObj = arr(0)
            Else
                optionObj = context.Instance
            End If
            ' On mobile the seven names are copied into a new array; otherwise the shared array
            ' itself is handed over.
            If LMWebCreatorCommon.Context.CoreCtx.IsMobile Then
                Return New StandardValuesCollection(New String(6) {optionObj.m_ResButtonSize(0), optionObj.m_ResButtonSize(1), optionObj.m_ResButtonSize(2), optionObj.m_ResButtonSize(3), optionObj.m_ResButtonSize(4), optionObj.m_ResButtonSize(5), optionObj.m_ResButtonSize(6)})
            Else
                Return New StandardValuesCollection(optionObj.m_ResButtonSize)
            End If
        End Function
    End Class
End Class
