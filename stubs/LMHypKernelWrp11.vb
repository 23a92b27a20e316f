' Stand-in of the host program's kernel and object wrapper (LMHypKernelWrp11), not the host
' itself: it records what the element asks of the host and does the real path and file work.
Imports KernelManageObject

Namespace LMHypKernelWrp11
    Public Class CLMKernel
        Public Language As String
        ''' <summary>Project folder: where project files and imported images live.</summary>
        Public ProjectPath As String
        ''' <summary>Website folder: where the exported pages live.</summary>
        Public WebPath As String
        Public CurrentPage As String = "index.html"
        Public PageWidth As Integer = 1024
        Public PageHeight As Integer = 768
        ''' <summary>Palette colours by name.</summary>
        Public Palette As New Dictionary(Of String, Color)
        Public UndoEntries As New List(Of String)
        Public PropertyChanges As New List(Of String)
        Public SizeChanges As New List(Of String)
        Public FloatingPlacements As Integer
        Public MissingFiles As New List(Of String)

        Public Sub New(ByVal language As String, ByVal projectPath As String, ByVal webPath As String)
            Me.Language = language
            Me.ProjectPath = projectPath
            Me.WebPath = webPath
        End Sub

        Public Sub GetAppliactionLanguage(ByRef lang As String)
            lang = Language
        End Sub

        Public Sub PushUndoModifyObject(ByVal obj As CLMObject, ByVal bSize As Boolean)
            UndoEntries.Add(obj.objectname)
        End Sub

        Public Sub ReflectPropertyChange(ByVal objectname As String)
            PropertyChanges.Add(objectname)
        End Sub

        Public Sub ReflectSizeChange(ByVal objectname As String)
            SizeChanges.Add(objectname)
        End Sub

        Public Sub PlaceFloatingBoxs()
            FloatingPlacements += 1
        End Sub

        ''' <summary>A palette colour: alpha 0-1, red, green, blue, lightness 0-100.</summary>
        Public Sub FindColorInPalette(ByVal name As String, ByRef alpha As Double, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer, ByRef l As Integer, ByVal index As Integer)
            Dim c As Color = Palette(name)
            alpha = c.A / 255
            r = c.R
            g = c.G
            b = c.B
            l = CInt(c.GetBrightness() * 100)
        End Sub

        Public Sub GetWH(ByRef w As Integer, ByRef h As Integer)
            w = PageWidth
            h = PageHeight
        End Sub

        ''' <summary>
        ''' Where a file goes in the website (its images folder): 0 when the file is missing,
        ''' 1 when the copy there is up to date, 2 when it must be copied.
        ''' </summary>
        Public Function GetExportName(ByVal filename As String, ByRef exportName As String) As Integer
            exportName = Path.Combine(WebPath, "images", Path.GetFileName(filename))
            If Not File.Exists(filename) Then Return 0
            If File.Exists(exportName) AndAlso File.GetLastWriteTime(exportName) >= File.GetLastWriteTime(filename) Then Return 1
            Return 2
        End Function

        ''' <summary>Copies when the target is missing or older than the source.</summary>
        Public Sub FCopyCheckDate(ByVal source As String, ByVal target As String)
            If Not File.Exists(target) OrElse File.GetLastWriteTime(target) < File.GetLastWriteTime(source) Then
                File.Copy(source, target, True)
            End If
        End Sub

        Public Function FileToRelatifPathWeb(ByVal filename As String) As String
            Return RelativeTo(WebPath, filename).Replace("\", "/")
        End Function

        Public Sub GetCurrentHTMLName(ByRef filename As String)
            filename = Path.Combine(WebPath, CurrentPage)
        End Sub

        Public Function GetCurrentPageFilename() As String
            Return CurrentPage
        End Function

        Public Function FileToAbsolutePath(ByVal filename As String) As String
            If Path.IsPathRooted(filename) Then Return filename
            Return Path.Combine(ProjectPath, filename)
        End Function

        Public Function FileToRelatifPath(ByVal filename As String) As String
            Return RelativeTo(ProjectPath, filename)
        End Function

        ''' <summary>Records a missing file as the host's error list would.</summary>
        Public Sub CheckFile(ByVal filename As String, ByVal a As Integer, ByVal b As Integer, ByVal page As String, ByVal objectname As String, ByVal message As String)
            If Not File.Exists(filename) Then MissingFiles.Add(filename)
        End Sub

        ''' <summary>Copies a file from outside into the project's folder and points at the copy.</summary>
        Public Sub ImportFileToProject(ByRef filename As String, ByVal folder As String)
            If filename = "" OrElse Not File.Exists(filename) Then Exit Sub
            If RelativeTo(ProjectPath, filename) <> filename Then Exit Sub
            Dim target As String = Path.Combine(ProjectPath, folder, Path.GetFileName(filename))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(filename, target, True)
            filename = target
        End Sub

        Public Function GetPaletteNames() As String()
            Return New List(Of String)(Palette.Keys).ToArray()
        End Function

        Private Shared Function RelativeTo(ByVal folder As String, ByVal filename As String) As String
            Dim root As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim full As String = Path.GetFullPath(filename.Replace("\", Path.DirectorySeparatorChar))
            If full.StartsWith(root) Then Return full.Substring(root.Length)
            Return filename
        End Function
    End Class

    Public Class CLMBranch
        Public Link As String = ""
        Public jQEffect As String = "slide"

        Public Function IsBranchingSomewhere() As Boolean
            Return Link <> ""
        End Function

        Public Function GetLinkToForjQuery() As String
            Return Link
        End Function
    End Class

    Public Class CLMObject
        Public objectname As String
        Public dllname As String
        Public w As Integer
        Public h As Integer
        Public floating As Integer
        Public margin_top As Integer
        Public margin_bottom As Integer
        Public margin_left As Integer
        Public margin_right As Integer
        Public IsCanBeParent As Boolean
        Public IsFullWidth As Integer
        Public ManageObject As CLMManageObject
        Public Kernel As CLMKernel
        Public Branch As New CLMBranch
        Public EventsName As String() = New String() {}
        Public EventsDescription As String() = New String() {}

        Public Sub New(ByVal kernel As CLMKernel, ByVal objectname As String, ByVal dllname As String)
            Me.Kernel = kernel
            Me.objectname = objectname
            Me.dllname = dllname
        End Sub

        Public Sub GetKernel(ByRef k As CLMKernel)
            k = Kernel
        End Sub

        Public Sub GetBranch(ByVal index As Integer, ByRef b As CLMBranch)
            b = Branch
        End Sub

        Public Sub GetEventsName(ByRef names As String())
            names = EventsName
        End Sub

        Public Sub GetEventsDescription(ByRef descriptions As String())
            descriptions = EventsDescription
        End Sub

        Public Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
            ManageObject.GetDefaultWH(w, h)
        End Sub
    End Class
End Namespace
