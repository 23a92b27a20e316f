Imports System.ComponentModel
Imports ElleTo

''' <summary>The button in the host's property grid.</summary>
Public Class PropertyGridTests
    ''' <summary>
    ''' Makes the button's property object, initialises it with the button's kernel and the grid,
    ''' and shows it. The object is late bound, so its Init and typed return need no cast.
    ''' </summary>
    Private Shared Function Shown(ByVal button As OBJjQIconButton, ByVal grid As PropertyGrid) As jQIconButtonPropertyClass
        Dim properties As Object = button.GetPropertyClass()
        properties.Init(KernelOf(button), grid)
        grid.SelectedObject = properties
        Return properties
    End Function

    ''' <summary>
    ''' Climbs from the selected item to the root, then searches two levels down, categories and
    ''' then their properties, for the label. Single throws when the label is absent or repeated.
    ''' </summary>
    Private Shared Function Item(ByVal grid As PropertyGrid, ByVal label As String) As GridItem
        Dim root As GridItem = grid.SelectedGridItem
        While root.Parent IsNot Nothing
            root = root.Parent
        End While
        Return root.GridItems.Cast(Of GridItem)().SelectMany(Function(c) c.GridItems.Cast(Of GridItem)()).Single(Function(i) i.Label = label)
    End Function

    ''' <summary>
    ''' The size list is exclusive and begins with seven names in this order. Choosing Normal
    ''' resizes the button to 86 by 86, records one undo entry for Btn1 and regenerates with an
    ''' fa-2x glyph.
    ''' </summary>
    <Fact> Public Sub GridOffersTheSizesAndResizesTheButton()
        Dim button = NewButton()
        Dim grid As New PropertyGrid
        Dim properties = Shown(button, grid)
        Dim size As GridItem = Item(grid, "ButtonSize")
        Dim converter As TypeConverter = size.PropertyDescriptor.Converter
        Assert.True(converter.GetStandardValuesExclusive(size))
        Assert.Equal({"Custom", "Auto", "Very small", "Small", "Normal", "Big", "Very big"}, converter.GetStandardValues(size).Cast(Of String)().Take(7))
        size.PropertyDescriptor.SetValue(properties, "Normal")
        Assert.Equal({OBJjQIconButton.ButtonSize.NORMAL, 86, 86}, {button.m_buttonSize, button.m_objectwrp.w, button.m_objectwrp.h})
        Assert.Equal({"Btn1"}, KernelOf(button).UndoEntries)
        Assert.Contains("fa-2x", button.LastHTML)
    End Sub

    ''' <summary>
    ''' Stored values 0 to 5 read back as Custom, Auto, Small, Normal, Big and Very big, so stored
    ''' value 2 shows as Small.
    ''' </summary>
    <Fact> Public Sub EachSizeShowsItsOwnName()
        Dim button = NewButton()
        Dim properties = Shown(button, New PropertyGrid)
        Dim names As New List(Of String)
        For Each size As Integer In {0, 1, 2, 3, 4, 5}
            button.m_buttonSize = size
            names.Add(properties.ButtonSize)
        Next
        Assert.Equal({"Custom", "Auto", "Small", "Normal", "Big", "Very big"}, names)
    End Sub

    ''' <summary>
    ''' Typing a width or height switches the size to CUSTOM, keeps the typed values and records one
    ''' undo entry each. An unknown size name changes nothing.
    ''' </summary>
    <Fact> Public Sub TypingASizeSwitchesToCustom()
        Dim button = NewButton()
        Dim properties = Shown(button, New PropertyGrid)
        properties.Width = "200"
        properties.Height = "50"
        Assert.Equal(OBJjQIconButton.ButtonSize.CUSTOM, CType(button.m_buttonSize, OBJjQIconButton.ButtonSize))
        Assert.Equal({200, 50}, {button.m_objectwrp.w, button.m_objectwrp.h})
        Assert.Equal(2, KernelOf(button).UndoEntries.Count)
        properties.ButtonSize = "No such size"
        Assert.Equal({200, 50}, {button.m_objectwrp.w, button.m_objectwrp.h})
    End Sub

    ''' <summary>
    ''' Of all the grid properties, only the three size ones stay browsable. The base Link, ToolTip,
    ''' RollOver and Event_Action are hidden.
    ''' </summary>
    <Fact> Public Sub HostLinksAreHidden()
        Dim shownNames = TypeDescriptor.GetProperties(Shown(NewButton(), New PropertyGrid), New Attribute() {BrowsableAttribute.Yes}).Cast(Of PropertyDescriptor)().Select(Function(p) p.Name)
        Assert.Equal({"ButtonSize", "Height", "Width"}, shownNames.OrderBy(Function(n) n))
    End Sub
End Class
