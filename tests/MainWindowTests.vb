''' <summary>
''' Checks the main window's controls without running Ghostscript. It opens at 600 DPI with 8.5x11
''' Portrait, whose value -g5100x6600 is the page in pixels (8.5 × 600 by 11 × 600). Choosing 300
''' DPI is followed by a raised SelectionChangeCommitted, since WinForms raises that event only for
''' user changes and not when SelectedIndex is set; the list must then rebind to -g2550x3300 and end
''' with a cust300 item. Setting a width or height switches the paper to Custom Size, even after a
''' paper was picked again. Files come from the file dialog, where User types two quoted names, or
''' from a drop whose DragEnter must offer Copy, and both keep their order. Move Up and Move Down
''' keep the moved file highlighted, Remove drops only checked files, and Exit asks twice: Cancel
''' keeps the window and OK closes it.
''' </summary>
Public Class MainWindowTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartShows600DpiAndItsPaperList()
        Assert.Equal("600 DPI", form.DPIBox1.Text)
        Assert.Equal("8.5x11 Portrait", form.PaperSize1.Text)
        Assert.Equal("-g5100x6600", form.PaperSize1.SelectedValue)
    End Sub

    <Fact>
    Public Sub ChangingTheDpiTo300RebindsThePaperList()
        form.DPIBox1.SelectedIndex = form.DPIBox1.FindStringExact("300 DPI")
        Raise(form.DPIBox1, "OnSelectionChangeCommitted", EventArgs.Empty)
        Assert.Equal("300 DPI", form.DPIBox1.Text)
        Assert.Equal("-g2550x3300", form.PaperSize1.SelectedValue)
        Assert.Equal("cust300", form.PaperSize1.Items(form.PaperSize1.Items.Count - 1).Key)
    End Sub

    <Fact>
    Public Sub ACustomWidthOrHeightSwitchesToCustomSize()
        form.NumericUpDown1.Value = 4
        Assert.Equal("Custom Size", form.PaperSize1.Text)
        form.PaperSize1.SelectedIndex = 0
        form.NumericUpDown2.Value = 5
        Assert.Equal("Custom Size", form.PaperSize1.Text)
    End Sub

    <Fact>
    Public Sub AddedAndDroppedFilesAreListed()
        Dim folder = NewFolder()
        Dim a = MakePdf(folder, "a.pdf"), b = MakePdf(folder, "b.pdf"), c = MakePdf(folder, "c.pdf")
        Using user As New User("""" & a & """ """ & b & """")
            form.AddFiles1.PerformClick()
        End Using
        Dim drop As New DataObject(DataFormats.FileDrop, New String() {c})
        Dim dragged As New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        Raise(form.CheckedListBox1, "OnDragEnter", dragged)
        Assert.Equal(DragDropEffects.Copy, dragged.Effect)
        Raise(form.CheckedListBox1, "OnDragDrop", dragged)
        Assert.Equal({a, b, c}, form.CheckedListBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub MoveUpAndMoveDownMoveTheHighlightedFile()
        form.CheckedListBox1.Items.AddRange({"A", "B", "C"})
        form.CheckedListBox1.SelectedIndex = 2
        form.MoveUpBtn.PerformClick()
        Assert.Equal({"A", "C", "B"}, form.CheckedListBox1.Items.Cast(Of String))
        Assert.Equal("C", form.CheckedListBox1.SelectedItem)
        form.CheckedListBox1.SelectedIndex = 0
        form.MoveDownBtn.PerformClick()
        Assert.Equal({"C", "A", "B"}, form.CheckedListBox1.Items.Cast(Of String))
        Assert.Equal("A", form.CheckedListBox1.SelectedItem)
    End Sub

    <Fact>
    Public Sub CheckAllUncheckAllAndRemoveChecked()
        Dim list = form.CheckedListBox1
        list.Items.AddRange({"A", "B", "C"})
        form.CheckAll1.PerformClick()
        Assert.Equal(3, list.CheckedItems.Count)
        form.UncheckAll1.PerformClick()
        Assert.Equal(0, list.CheckedItems.Count)
        list.SetItemChecked(0, True)
        list.SetItemChecked(2, True)
        form.RemoveSelected1.PerformClick()
        Assert.Equal({"B"}, list.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ExitAsksForConfirmation()
        Using user As New User("Cancel", "OK")
            form.ExitToolStripMenuItem1.PerformClick()
            Assert.False(form.IsDisposed)
            form.Close()
            Assert.True(form.IsDisposed)
            Assert.Equal({"Confirm Exit", "Confirm Exit"}, user.Captions)
        End Using
    End Sub

End Class
