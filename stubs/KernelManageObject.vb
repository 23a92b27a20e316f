' Stand-in of the host program's element base classes (KernelManageObject), not the host itself:
' the members ElleTo overrides or calls, with plain bodies, and a plain renderer in ReGenerate.
Imports System.Text.RegularExpressions
Imports LMHypKernelWrp11

Namespace KernelManageObject
    Public Class CLMManageObject
        Protected m_kernel As CLMKernel
        Protected m_privateobjectwrp As CLMObject
        Protected m_netcomclass As Object
        ''' <summary>The element tabs the host keeps, one per dll name.</summary>
        Protected Shared m_tabelems As New Dictionary(Of String, Object)
        Protected SupportsApparition As Boolean
        Protected SupportsFrame As Boolean

        ''' <summary>Keeps the wrapper, takes the kernel from it and tells it its manage object.</summary>
        Public Overridable Sub Init(ByVal objet As Object)
            m_privateobjectwrp = objet
            m_privateobjectwrp.GetKernel(m_kernel)
            m_privateobjectwrp.ManageObject = Me
        End Sub

        Public Overridable ReadOnly Property ObjectName As String
            Get
                Return ""
            End Get
        End Property

        Public Overridable Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function SetPageMarkerTag() As String
            Return ""
        End Function

        Public Overridable Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
            Return True
        End Function

        Public Overridable Function GetPresetName() As String
            Return ""
        End Function

        Public Overridable Function GetPropertyClass() As Object
            Return Nothing
        End Function

        Public Overridable Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        End Sub

        Public Overridable Sub ShowTabElement(ByVal tab As TabPage)
        End Sub

        Public Overridable Sub SetTabOptions(ByVal tab As Object)
        End Sub

        Public Overridable Sub SetTabActions(ByVal tab As Object)
        End Sub

        Public Overridable Sub SetTabPosition(ByVal tab As Object)
        End Sub

        Public Overridable Function GetTabLink(ByVal tab As Object) As Object
            Return Nothing
        End Function

        Public Overridable Sub CopyFrom(ByVal obj As CLMManageObject)
        End Sub

        Public Overridable Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        End Sub

        Public Overridable Function WantLink() As Integer
            Return 0
        End Function

        Public Overridable Function WantDefaultMouseEvents() As Boolean
            Return False
        End Function

        Public Overridable Function WantDefaultVisualActions() As Boolean
            Return False
        End Function

        Public Overridable Function WantDefaultControlBarActions() As Boolean
            Return False
        End Function

        Public Overridable Sub PreSave()
        End Sub
    End Class

    ''' <summary>An element the host draws from its own HTML and CSS.</summary>
    Public Class CLMManageObjectSnap
        Inherits CLMManageObject
        Public m_Icon As Bitmap
        Protected m_doDraw As Boolean = True
        ''' <summary>What the last ReGenerate built, for the host to show.</summary>
        Public LastHTML As String = ""
        Public LastCSS As String = ""

        Protected Overridable Function BuildHTMLString(Optional ByVal rgbString As String = "") As String
            Return ""
        End Function

        Protected Overridable Function BuildCSSString(Optional ByVal fullWidthVal As String = "") As String
            Return ""
        End Function

        ''' <summary>
        ''' Plain renderer: builds the HTML and CSS, draws the label in a box of the size the CSS
        ''' fixes (else of the content's own size), then hands the snapshot to the element.
        ''' </summary>
        Public Overridable Sub ReGenerate()
            If Not m_doDraw Then Exit Sub
            LastHTML = BuildHTMLString("rgb(255, 255, 255)")
            LastCSS = BuildCSSString()
            Dim text As String = Regex.Replace(LastHTML, "<[^>]*>", "").Trim()
            Dim icon As Match = Regex.Match(LastHTML, "fa-(\d)x")
            Dim iconSide As Integer = If(icon.Success, 14 * CInt(icon.Groups(1).Value), 0)
            Dim font As New Font("Arial", 11, GraphicsUnit.Pixel)
            Dim textSize As Size = TextRenderer.MeasureText(text, font)
            Dim w As Integer = Math.Max(textSize.Width, iconSide) + 30
            Dim h As Integer = textSize.Height + iconSide + 22
            Dim name As String = Regex.Escape(ObjectName)
            Dim fixedH As Match = Regex.Match(LastCSS, "#" & name & "\{[^}]*height: (\d+)px")
            Dim fixedW As Match = Regex.Match(LastCSS, "#" & name & "_Container\{table-layout: fixed; width:(\d+)px")
            If fixedH.Success Then h = CInt(fixedH.Groups(1).Value)
            If fixedW.Success Then w = CInt(fixedW.Groups(1).Value)
            Dim bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Gainsboro)
                g.DrawRectangle(Pens.Gray, 0, 0, w - 1, h - 1)
                TextRenderer.DrawText(g, text, font, New Rectangle(0, 0, w, h), Color.Black)
            End Using
            Dim element As Object = Me
            element.m_bitmap = bmp
            element.CalculateSize()
        End Sub

        ''' <summary>The value of one property of a rule "#id{a:b;...}", "" when it has none.</summary>
        Public Function getCSSValFromStrCSSObj(ByVal strCSSObj As String, ByVal prop As String) As String
            Dim m As Match = Regex.Match(strCSSObj, "[{;]\s*" & Regex.Escape(prop) & "\s*:\s*([^;}]*)")
            Return If(m.Success, m.Groups(1).Value.Trim(), "")
        End Function

        ''' <summary>
        ''' Sets each property of the rule to its value, or drops it where the value is Nothing.
        ''' The last argument, Nothing from every caller, is not used by this stand-in.
        ''' </summary>
        Public Function updateStrCSSObj(ByVal strCSSObj As String, ByVal parameters As Dictionary(Of String, String), ByVal unused As Object) As String
            For Each p As KeyValuePair(Of String, String) In parameters
                strCSSObj = Regex.Replace(strCSSObj, "(?<=[{;])\s*" & Regex.Escape(p.Key) & "\s*:[^;}]*;?", "")
                If p.Value IsNot Nothing Then strCSSObj = strCSSObj.Replace("}", p.Key & ":" & p.Value & ";}")
            Next
            Return strCSSObj
        End Function
    End Class
End Namespace
