Imports System.Reflection
Imports ElleTo
Imports LMHypKernelWrp11

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Joins buttons to the stand-in host the way the host does, and reads what they write.</summary>
Friend Module TestHost
    Friend Function NewKernel() As CLMKernel
        ' Each kernel gets its own folder under the temp path, named with a GUID in "N" form (32
        ' hex digits, no hyphens), so tests never share project or website files.
        Dim root As String = Path.Combine(Path.GetTempPath(), "elleto-test-" & Guid.NewGuid().ToString("N"))
        Dim kernel As New CLMKernel("fr-FR", Path.Combine(root, "project"), Path.Combine(root, "website"))
        Directory.CreateDirectory(kernel.ProjectPath)
        Directory.CreateDirectory(kernel.WebPath)
        ' The three palette keys get fixed colours, so any export that reads them writes known
        ' values.
        kernel.Palette("GlobalColor1") = Color.FromArgb(255, 240, 240, 240)
        kernel.Palette("GlobalColor2") = Color.FromArgb(255, 30, 90, 160)
        kernel.Palette("GlobalRollover") = Color.FromArgb(255, 230, 120, 20)
        Return kernel
    End Function

    Friend Function NewButton(Optional ByVal kernel As CLMKernel = Nothing, Optional ByVal name As String = "Btn1") As OBJjQIconButton
        ' With no kernel given, each button gets a fresh one; passing a kernel lets several
        ' buttons share one project.
        Dim wrapper As New CLMObject(If(kernel, NewKernel()), name, "ElleTo")
        ' The two arrays are matched by index: "OnClick" is described as "Click".
        wrapper.EventsName = New String() {"OnClick", "OnMouseOver"}
        wrapper.EventsDescription = New String() {"Click", "Mouse over"}
        Dim button As New OBJjQIconButton
        button.Init(wrapper)
        ' This runs after Init and passes the wrapper's own w and h fields.
        wrapper.GetDefaultWH(wrapper.w, wrapper.h)
        Return button
    End Function

    Friend Function KernelOf(ByVal button As OBJjQIconButton) As CLMKernel
        Return button.m_objectwrp.Kernel
    End Function

    ''' <summary>What one export call writes through the host's file stream.</summary>
    Friend Function Written(ByVal export As Action(Of KernFileIO.KernFileIO)) As String
        ' GetTempFileName already creates an empty file, and nothing here deletes it afterwards.
        Dim file As String = Path.GetTempFileName()
        Dim fio As New KernFileIO.KernFileIO(file, True)
        export(fio)
        ' The stream is closed before ReadAllText so everything the export wrote is in the file
        ' when it is read back.
        fio.Close()
        Return IO.File.ReadAllText(file)
    End Function

    Friend Function Html(ByVal button As OBJjQIconButton) As String
        Return Written(Sub(fio) button.ExportHTMLLayoutObjectPre(fio, "", "", "", "", 0))
    End Function

    ''' <summary>
    ''' The default rule uses the same position and size (10, 10, 140 by 140) that the call below
    ''' passes.
    ''' </summary>
    Friend Function Css(ByVal button As OBJjQIconButton, Optional ByVal rule As String = "#Btn1{left:10px;top:10px;width:140px;height:140px;}") As String
        Return Written(Sub(fio) button.ExportCSSObject(fio, rule, "", "", 1, True, 10, 10, 140, 140))
    End Function

    Friend Function SaveFile(ByVal button As OBJjQIconButton) As String
        Dim file As String = Path.GetTempFileName()
        Dim fio As New KernFileIO.KernFileIO(file, True)
        button.Save(fio)
        fio.Close()
        Return file
    End Function

    Friend Function LoadFile(ByVal button As OBJjQIconButton, ByVal file As String) As Boolean
        ' The False flag is used for reading here, while True is used for writing in SaveFile and
        ' Written.
        Dim fio As New KernFileIO.KernFileIO(file, False)
        Try
            Return button.Load(fio)
        Finally
            fio.Close()
        End Try
    End Function

    ''' <summary>The tab the host shows for the button.</summary>
    Friend Function ShowTab(ByVal button As OBJjQIconButton) As TabjQIconButton
        Dim page As New TabPage
        button.ShowTabElement(page)
        ' Single throws unless ShowTabElement added exactly one tab of this type to the page.
        Return page.Controls.OfType(Of TabjQIconButton)().Single()
    End Function

    Friend Function Part(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        ' The True flag also searches nested controls; the lookup throws when no control has the
        ' name, and CType throws when it has another type.
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>A user's pick in one of the host's lists.</summary>
    Friend Sub Pick(ByVal hostList As Control, ByVal value As String)
        hostList.Controls.OfType(Of ComboBox)().Single().SelectedItem = value
    End Sub

    ''' <summary>Runs an event handler of the tab that only a user's keys or focus raise.</summary>
    Friend Sub Raise(ByVal tab As TabjQIconButton, ByVal handler As String, ByVal e As EventArgs)
        ' The handler is found by name among non-public instance methods and gets Nothing as
        ' sender; a wrong name makes GetMethod return Nothing, so the call fails.
        tab.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tab, New Object() {Nothing, e})
    End Sub

    ''' <summary>Runs a user action that opens a host dialog, and answers it (Nothing cancels).</summary>
    Friend Sub Answering(ByVal answer As String, ByVal action As Action)
        ' Ticks run on the UI message loop, which keeps running while a modal dialog is shown, so
        ' they can answer a dialog that blocks the action.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   ' If no modal form is open yet, the timer tries again 50 ms
                                   ' later.
                                   If dialog Is Nothing Then Exit Sub
                                   ' The timer is stopped before answering so the dialog is
                                   ' answered only once.
                                   timer.Stop()
                                   If answer Is Nothing Then
                                       dialog.CancelButton.PerformClick()
                                   Else
                                       ' The dialog must hold exactly one top-level TextBox.
                                       dialog.Controls.OfType(Of TextBox)().Single().Text = answer
                                       dialog.AcceptButton.PerformClick()
                                   End If
                               End Sub
        timer.Start()
        ' The action blocks while its dialog is open and returns only after a tick has closed it.
        action()
        timer.Dispose()
    End Sub

    Friend Function NewImage(ByVal folder As String, ByVal name As String) As String
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, name)
        Using bmp As New Bitmap(4, 4)
            bmp.Save(file)
        End Using
        Return file
    End Function
End Module
