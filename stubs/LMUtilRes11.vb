' Stand-in of the host program's utility library (LMUtilRes11), not the host itself.
Namespace LMUtilRes11
    ''' <summary>A font as the host stores it, with its colour.</summary>
    Public Class CLogFont
        Public lfFaceName As String
        Public lfHeight As Integer
        Public lfWeight As Integer
        Public lfItalic As Integer
        Public lfUnderline As Integer
        Public col As Color = Color.Black

        Public Sub New(ByVal face As String, ByVal height As Integer, ByVal weight As Integer)
            lfFaceName = face
            lfHeight = height
            lfWeight = weight
        End Sub

        ''' <summary>"face height weight italic underline colour", with "~" for a space in the face.</summary>
        Public Property fontcolorStr As String
            Get
                Return lfFaceName.Replace(" ", "~") & " " & lfHeight & " " & lfWeight & " " & lfItalic & " " & lfUnderline & " " & col.ToArgb().ToString("X8")
            End Get
            Set(ByVal value As String)
                Dim parts As String() = value.Split(" "c)
                lfFaceName = parts(0).Replace("~", " ")
                lfHeight = CInt(parts(1))
                lfWeight = CInt(parts(2))
                lfItalic = CInt(parts(3))
                lfUnderline = CInt(parts(4))
                col = Color.FromArgb(Convert.ToInt32(parts(5), 16))
            End Set
        End Property

        ''' <summary>The font, sized in pixels from the height.</summary>
        Public Function CreateFont() As Font
            Dim style As FontStyle = If(lfWeight >= 700, FontStyle.Bold, FontStyle.Regular)
            If lfItalic = 1 Then style = style Or FontStyle.Italic
            If lfUnderline = 1 Then style = style Or FontStyle.Underline
            Return New Font(lfFaceName.Replace("~", " "), Math.Abs(lfHeight), style, GraphicsUnit.Pixel)
        End Function
    End Class

    Public Class LMPathBox
        Inherits TextBox
    End Class

    ''' <summary>A separator line.</summary>
    Public Class LMShadowLine
        Inherits Control

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.DrawLine(Pens.Gray, 0, 0, Width, 0)
            e.Graphics.DrawLine(Pens.White, 0, 1, Width, 1)
        End Sub
    End Class
End Namespace
