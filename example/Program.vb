' The host's part, and no more: one window holding an ElleTo icon button, on the stand-in host.
Imports ElleTo
Imports KernFileIO
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11

Public Module Program
    Private m_kernel As CLMKernel
    Private m_button As OBJjQIconButton
    ''' <summary>
    ''' The element's own tab page. Main hands it to ShowTabElement once, and Open hands it over
    ''' again after loading.
    ''' </summary>
    Private m_tab As New TabPage("Icon button")
    ''' <summary>
    ''' The shared output pane for the timer, Export, Save, Open and Copy. Each of them replaces the
    ''' whole text. The monospaced font and no wrapping keep long HTML and CSS lines readable.
    ''' </summary>
    Private m_output As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 8)}
    ''' <summary>
    ''' The text the timer last displayed. The timer compares against it so the pane and grid are
    ''' redrawn only on change. The built text always holds two line breaks, so it never equals this
    ''' initial "" and the first tick always shows.
    ''' </summary>
    Private m_shown As String = ""

    Public Sub Main(ByVal args As String())
        ' With no argument, "N" formats the GUID as 32 hex digits without hyphens, so each such
        ' run starts in new, empty folders.
        Dim root As String = If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "elleto-" & Guid.NewGuid().ToString("N")))
        m_kernel = New CLMKernel("fr-FR", Path.Combine(root, "project"), Path.Combine(root, "website"))
        ' Save and Export open files in these folders for writing, which fails if a folder is
        ' absent. CreateDirectory does nothing when the folder already exists.
        Directory.CreateDirectory(m_kernel.ProjectPath)
        Directory.CreateDirectory(m_kernel.WebPath)
        ' These keys are the names GetPaletteNames offers to the colour choosers, in insertion
        ' order.
        m_kernel.Palette("GlobalColor1") = Color.FromArgb(255, 240, 240, 240)
        m_kernel.Palette("GlobalColor2") = Color.FromArgb(255, 30, 90, 160)
        m_kernel.Palette("GlobalRollover") = Color.FromArgb(255, 230, 120, 20)
        ' The button must exist before the tabs and the property grid below are filled from it.
        m_button = NewButton("Btn1")

        Dim form As New Form With {.Text = "ElleTo - " & root, .ClientSize = New Size(1000, 720)}
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        tabs.TabPages.Add(m_tab)
        m_button.ShowTabElement(m_tab)
        ' AddHostTab lets the button fill each host tab before the tab is placed in its page.
        AddHostTab(tabs, "Options", New TabOptions, AddressOf m_button.SetTabOptions)
        AddHostTab(tabs, "Actions", New TabActions, AddressOf m_button.SetTabActions)
        AddHostTab(tabs, "Position", New TabPosition, AddressOf m_button.SetTabPosition)

        Dim grid As New PropertyGrid With {.Dock = DockStyle.Fill}
        ' The property object is typed Object, so Init is resolved at run time. Init gets the
        ' kernel and grid before the grid is given the object to display.
        Dim properties As Object = m_button.GetPropertyClass()
        properties.Init(m_kernel, grid)
        grid.SelectedObject = properties

        Dim commands As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        AddCommand(commands, "Export", AddressOf Export)
        AddCommand(commands, "Save", AddressOf Save)
        AddCommand(commands, "Open", AddressOf Open)
        AddCommand(commands, "Copy", AddressOf Copy)

        Dim top As New SplitContainer With {.Dock = DockStyle.Fill, .SplitterDistance = 600}
        top.Panel1.Controls.Add(tabs)
        top.Panel2.Controls.Add(grid)
        ' A horizontal orientation stacks Panel1 above Panel2, putting the tabs and grid over the
        ' output pane.
        Dim whole As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .SplitterDistance = 400}
        whole.Panel1.Controls.Add(top)
        whole.Panel2.Controls.Add(m_output)
        form.Controls.Add(whole)
        ' Adding the top-docked command bar after the filling split container makes it dock first.
        ' The split container then fills only the space below it.
        form.Controls.Add(commands)

        ' Shows what the last ReGenerate built whenever an edit has changed it, and the grid anew.
        Dim refresh As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler refresh.Tick, Sub()
                                     ' With LastHTML "<a>" and LastCSS "x{}", built is "<a>", a
                                     ' blank line, then "x{}". A change in either part triggers a
                                     ' redraw.
                                     Dim built As String = m_button.LastHTML & vbCrLf & vbCrLf & m_button.LastCSS
                                     If built <> m_shown Then
                                         m_shown = built
                                         grid.Refresh()
                                         Show("Last drawn (" & m_kernel.CurrentPage & ")", built)
                                     End If
                                 End Sub
        ' A WinForms timer ticks only once Application.Run pumps messages, so the first tick shows
        ' whatever this call produced.
        m_button.ReGenerate()
        Application.Run(form)
    End Sub

    Private Function NewButton(ByVal name As String) As OBJjQIconButton
        Dim wrapper As New CLMObject(m_kernel, name, "ElleTo")
        wrapper.Branch.Link = "#page2"
        ' TabActions pairs the two arrays by index, so they need the same length.
        wrapper.EventsName = New String() {"OnClick", "OnMouseOver", "OnMouseOut"}
        wrapper.EventsDescription = New String() {"Click on the button", "Mouse enters the button", "Mouse leaves the button"}
        ' The wrapper's fields are set before Init, so anything Init reads from them is already in
        ' place.
        Dim button As New OBJjQIconButton
        button.Init(wrapper)
        button.SetIsAutoSizing()
        Return button
    End Function

    Private Sub AddHostTab(ByVal tabs As TabControl, ByVal title As String, ByVal tab As Control, ByVal fill As Action(Of Object))
        Dim page As New TabPage(title)
        tab.Dock = DockStyle.Fill
        fill(tab)
        page.Controls.Add(tab)
        tabs.TabPages.Add(page)
    End Sub

    Private Sub AddCommand(ByVal panel As FlowLayoutPanel, ByVal text As String, ByVal action As Action)
        Dim button As New Button With {.Text = text}
        ' The lambda drops the click's sender and arguments, so plain parameterless actions can
        ' serve as handlers.
        AddHandler button.Click, Sub() action()
        panel.Controls.Add(button)
    End Sub

    Private Sub Show(ByVal title As String, ByVal text As String)
        ' All line endings become CRLF, which a multiline TextBox needs to break lines.
        ' "a\r\nb\nc" becomes "a\nb\nc" and then "a\r\nb\r\nc". Skipping the first step would turn
        ' "\r\n" into "\r\r\n".
        m_output.Text = "== " & title & " ==" & vbCrLf & text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Sub

    ''' <summary>Writes the page, its style sheet and its script into the website folder.</summary>
    Private Sub Export()
        ' With the default CurrentPage this is WebPath\index.html. The .css and .js files below
        ' share its base name.
        Dim page As String = Path.Combine(m_kernel.WebPath, m_kernel.CurrentPage)
        Dim wrapper As CLMObject = m_button.m_objectwrp
        Dim fio As New KernFileIO.KernFileIO(page, True)
        ' The head always links index.css and index.js. These match the files written below only
        ' while CurrentPage is index.html.
        fio.WriteString("<!DOCTYPE html><html><head><meta charset='utf-8'><link rel='stylesheet' href='index.css'><script src='index.js'></script></head><body><div data-role='page'>")
        m_button.ExportHTMLLayoutObjectPre(fio, "", "", "", "", 1)
        fio.WriteString("</div></body></html>")
        fio.Close()
        fio = New KernFileIO.KernFileIO(Path.ChangeExtension(page, ".css"), True)
        ' For Btn1 at w 120 and h 40, the rule is
        ' "#Btn1{left:10px;top:10px;width:120px;height:40px;}". The 10, 10, w and h arguments
        ' repeat that placement.
        m_button.ExportCSSObject(fio, "#" & wrapper.objectname & "{left:10px;top:10px;width:" & wrapper.w & "px;height:" & wrapper.h & "px;}", "", "", 1, True, 10, 10, wrapper.w, wrapper.h)
        fio.Close()
        fio = New KernFileIO.KernFileIO(Path.ChangeExtension(page, ".js"), True)
        m_button.ExportToDHTML(fio, "", "var " & wrapper.objectname & " = {left: 10, top: 10, width: " & wrapper.w & ", height: " & wrapper.h & "};")
        fio.Close()
        ' Each file is read back after its writer is closed, so the pane shows exactly what was
        ' written.
        Show("Exported " & page, File.ReadAllText(page) & vbLf & File.ReadAllText(Path.ChangeExtension(page, ".css")) & vbLf & File.ReadAllText(Path.ChangeExtension(page, ".js")))
    End Sub

    Private Function ProjectFile() As String
        Return Path.Combine(m_kernel.ProjectPath, "project.txt")
    End Function

    Private Sub Save()
        ' PreSave runs before the file is opened. The marker line is written first because Open
        ' reads and discards one line before calling Load.
        m_button.PreSave()
        Dim fio As New KernFileIO.KernFileIO(ProjectFile(), True)
        fio.WriteString(m_button.SetPageMarkerTag())
        m_button.Save(fio)
        fio.WriteString("}")
        fio.Close()
        Show("Saved " & ProjectFile(), File.ReadAllText(ProjectFile()))
    End Sub

    Private Sub Open()
        ' Nothing can be opened before a first Save.
        If Not File.Exists(ProjectFile()) Then Exit Sub
        Dim fio As New KernFileIO.KernFileIO(ProjectFile(), False)
        Dim marker As String = ""
        ' LoadStringW throws past the end of the file, so an empty project file fails here.
        fio.LoadStringW(marker)
        Dim loaded As Boolean = m_button.Load(fio)
        fio.Close()
        ' The tab and drawing are refreshed so the window reflects the loaded values.
        m_button.ShowTabElement(m_tab)
        m_button.ReGenerate()
        Show("Opened " & ProjectFile() & ": Load returned " & loaded, File.ReadAllText(ProjectFile()) & vbLf & "missing files: " & String.Join(", ", m_kernel.MissingFiles))
    End Sub

    Private Sub Copy()
        ' The copy gets its own wrapper on the same kernel but is never placed in a tab. The timer
        ' watches only m_button, so this output stays until Btn1 changes.
        Dim copy As OBJjQIconButton = NewButton("Btn2")
        copy.CopyFrom(m_button)
        copy.ReGenerate()
        Show("Copy Btn2", copy.LastHTML & vbLf & vbLf & copy.LastCSS)
    End Sub
End Module
