' Stand-in of the host program's element library (LMWebCreatorKernelRes11), not the host itself:
' the classes ElleTo calls, doing the real work where ElleTo uses the result.
Imports System.ComponentModel
Imports LMHypKernelWrp11

Namespace LMWebCreatorKernelRes11
    ''' <summary>The jQuery Mobile settings of a button.</summary>
    Public Class CjQueryDrawParameter
        Public m_label As String = ""
        Public m_data_icon As String = "None"
        Public m_data_iconpos As String = "left"
        Public m_data_iconshadow As Boolean = True
        Public m_data_mini As Boolean = False
        Public m_data_shadow As Boolean = True
        Public m_data_roundedcorners As Boolean = True
        Public m_border_radius As Integer = 9
    End Class

    Public Class HSL
        ''' <summary>Hue, saturation and lightness, each 0 to 1, to a colour.</summary>
        Public Shared Function ToRGB(ByVal h As Double, ByVal s As Double, ByVal l As Double) As Color
            If s = 0 Then Return Color.FromArgb(CInt(l * 255), CInt(l * 255), CInt(l * 255))
            Dim q As Double = If(l < 0.5, l * (1 + s), l + s - l * s)
            Dim p As Double = 2 * l - q
            Return Color.FromArgb(CInt(HueToChannel(p, q, h + 1 / 3) * 255), CInt(HueToChannel(p, q, h) * 255), CInt(HueToChannel(p, q, h - 1 / 3) * 255))
        End Function

        Private Shared Function HueToChannel(ByVal p As Double, ByVal q As Double, ByVal t As Double) As Double
            If t < 0 Then t += 1
            If t > 1 Then t -= 1
            If t < 1 / 6 Then Return p + (q - p) * 6 * t
            If t < 1 / 2 Then Return q
            If t < 2 / 3 Then Return p + (q - p) * (2 / 3 - t) * 6
            Return p
        End Function
    End Class

    Public Class PathUtilities
        ''' <summary>0 none, 1 local file, 2 internet address, 3 relative path, 4 network share.</summary>
        Public Shared Function GetFileLocation(ByVal filename As String) As Integer
            If filename = "" Then Return 0
            If filename.Contains("://") Then Return 2
            If filename.StartsWith("\\") OrElse filename.StartsWith("//") Then Return 4
            If Path.IsPathRooted(filename) Then Return 1
            Return 3
        End Function
    End Class

    Public Class VBHelpers
        ''' <summary>The host styles and localises its controls here.</summary>
        Public Shared Sub LMInitControls(ByVal controls As Control.ControlCollection)
        End Sub

        ''' <summary>
        ''' Puts a freshly exported file in place only when it differs from the one there, then
        ''' gives the kept file's web path.
        ''' </summary>
        Public Function OptimiseFileCompare(ByVal kernel As CLMKernel, ByVal filename As String, ByVal exportFile As String) As String
            If File.Exists(exportFile) Then
                If Not File.Exists(filename) OrElse Not File.ReadAllBytes(filename).SequenceEqual(File.ReadAllBytes(exportFile)) Then
                    File.Copy(exportFile, filename, True)
                End If
                File.Delete(exportFile)
            End If
            Return kernel.FileToRelatifPathWeb(filename)
        End Function
    End Class

    Public Class CLink
        Public Link As String = ""
    End Class

    ''' <summary>A property grid category named by a host resource key.</summary>
    Public Class GlobalizedCategoryAttribute
        Inherits CategoryAttribute

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    ''' <summary>What the host's property grid shows of every object.</summary>
    Public Class ClassBasePropertiesObject
        Protected m_kernel As CLMKernel
        Protected m_object As CLMObject

        Public Sub SetObjectBase(ByVal objet As CLMObject)
            m_object = objet
        End Sub

        Public Overridable Sub Init(ByVal kernel As Object, ByVal propertygrid As PropertyGrid)
            m_kernel = kernel
        End Sub

        Public ReadOnly Property Link As CLink = New CLink
        Public Property ToolTip As String = ""
        Public Property RollOver As String = ""
        Public Property Event_Action As String = ""

        Public Property Width As String
            Get
                Return CStr(m_object.w)
            End Get
            Set(ByVal value As String)
                m_object.w = CInt(value)
                m_kernel.ReflectSizeChange(m_object.objectname)
            End Set
        End Property

        Public Property Height As String
            Get
                Return CStr(m_object.h)
            End Get
            Set(ByVal value As String)
                m_object.h = CInt(value)
                m_kernel.ReflectSizeChange(m_object.objectname)
            End Set
        End Property
    End Class

    ''' <summary>The host's image file picker.</summary>
    Public Class ClassOpenFile
        Public m_kernel As CLMKernel

        ''' <summary>The chosen file, "" when cancelled.</summary>
        Public Function GetImageFile(ByVal owner As Control, ByVal current As String, ByVal images As Boolean) As String
            Dim chosen As String = ValueDialog.Ask(owner, "Image file", current, True)
            Return If(chosen, "")
        End Function
    End Class

    ''' <summary>The host's font chooser.</summary>
    Public Class FormChooseFont
        Private m_kernel As CLMKernel

        Public Sub New(ByVal kernel As CLMKernel)
            m_kernel = kernel
        End Sub

        ''' <summary>Edits a font string of CLogFont; left as it was when cancelled.</summary>
        Public Sub ChooseFontStr(ByRef fontStr As String)
            Dim chosen As String = ValueDialog.Ask(Nothing, "Font: face height weight italic underline colour", fontStr, False)
            If chosen IsNot Nothing Then fontStr = chosen
        End Sub
    End Class

    ''' <summary>A plain modal dialog: one text value, OK and Cancel.</summary>
    Friend Class ValueDialog
        Inherits Form
        Private m_box As New TextBox With {.Left = 8, .Top = 8, .Width = 330}

        Private Sub New(ByVal title As String, ByVal value As String, ByVal browse As Boolean)
            Text = title
            ClientSize = New Size(400, 72)
            FormBorderStyle = FormBorderStyle.FixedDialog
            m_box.Text = value
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Left = 160, .Top = 40}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Left = 245, .Top = 40}
            Controls.AddRange(New Control() {m_box, ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
            If browse Then
                Dim pick As New Button With {.Text = "...", .Left = 345, .Top = 6, .Width = 45}
                AddHandler pick.Click, Sub()
                                           Using dlg As New OpenFileDialog
                                               If dlg.ShowDialog(Me) = DialogResult.OK Then m_box.Text = dlg.FileName
                                           End Using
                                       End Sub
                Controls.Add(pick)
            End If
        End Sub

        ''' <summary>The value entered, Nothing when cancelled.</summary>
        Public Shared Function Ask(ByVal owner As Control, ByVal title As String, ByVal value As String, ByVal browse As Boolean) As String
            Using dlg As New ValueDialog(title, value, browse)
                If dlg.ShowDialog(owner) <> DialogResult.OK Then Return Nothing
                Return dlg.m_box.Text
            End Using
        End Function
    End Class
End Namespace
