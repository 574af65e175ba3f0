Imports TecanController

''' <summary>
''' Each test runs inside Ui.Run on a thread of its own, with a fresh main window holding a 96-well
''' source and destination plate. It acts only through simulated mouse, key and menu events, so the
''' asserts check what a user would get.
''' </summary>
Public Class WellTests
    <Fact>
    Sub DragSelectsTheFrameAndCtrlAddsASecondFrame()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim plate As Plate = form.SourcePlate
                   ' The release over A1 is reported to C2 in C2's coordinates, and the frame
                   ' between the two wells is selected. The expected arrays follow the order of
                   ' plate.Wells, which these asserts show runs down each column before moving to
                   ' the next.
                   Ui.Drag(Ui.Well(plate, "C2"), Ui.Well(plate, "A1"))
                   Assert.Equal({"A1", "B1", "C1", "A2", "B2", "C2"}, Ui.Selected(plate))
                   ' Ctrl is held by raising KeyDown on any well, so the next drag adds its frame
                   ' to the current selection instead of replacing it. The KeyUp below ends that
                   ' mode.
                   Ui.Key(Ui.Well(plate, "A1"), "OnKeyDown", Keys.ControlKey Or Keys.Control)
                   Ui.Drag(Ui.Well(plate, "E5"), Ui.Well(plate, "E6"))
                   Ui.Key(Ui.Well(plate, "A1"), "OnKeyUp", Keys.ControlKey)
                   Assert.Equal({"A1", "B1", "C1", "A2", "B2", "C2", "E5", "E6"}, Ui.Selected(plate))
                   ' A press and release on the same well without Ctrl replaces both earlier
                   ' frames with that single well.
                   Ui.Drag(Ui.Well(plate, "H12"), Ui.Well(plate, "H12"))
                   Assert.Equal({"H12"}, Ui.Selected(plate))
               End Sub)
    End Sub

    <Fact>
    Sub ShiftClickSelectsTheWholeCommandAndBackgroundClickClears()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"C3"})
                   ' Clicking H12 first moves the selection away, so the asserts below show only
                   ' what the Shift-click on A1 selected.
                   Ui.Click(Ui.Well(form.SourcePlate, "H12"))
                   Ui.Key(Ui.Well(form.SourcePlate, "A1"), "OnKeyDown", Keys.ShiftKey Or Keys.Shift)
                   Ui.Click(Ui.Well(form.SourcePlate, "A1"))
                   Ui.Key(Ui.Well(form.SourcePlate, "A1"), "OnKeyUp", Keys.ShiftKey)
                   ' A Shift-click on one of the command's wells selects all of its source wells
                   ' and also its destination well C3.
                   Assert.Equal({"A1", "B1"}, Ui.Selected(form.SourcePlate))
                   Assert.Equal({"C3"}, Ui.Selected(form.DestinationPlate))
                   ' The click goes to the plate itself at a point outside every well, and it
                   ' clears the source plate's selection.
                   Ui.Raise(form.SourcePlate, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 630, 430, 0))
                   Assert.Empty(Ui.Selected(form.SourcePlate))
               End Sub)
    End Sub

    <Fact>
    Sub ClickShowsWellDetailsAndSelectsItsCommand()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   ' A second command is created first, so the command box holds two entries and
                   ' the selection of Mix can only come from the click.
                   Ui.MakeCommand(form, "Other", 3, {"A3"}, {"A3"})
                   Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"C3"})
                   ' With the command box's selection cleared beforehand, the assert on
                   ' SelectedItem sees only what the click set.
                   form.CommandBox.ClearSelected()
                   Ui.Click(Ui.Well(form.SourcePlate, "B1"))
                   Assert.Equal({"B1", "2", "7", "0", "Mix", "Source plate 96-well", ""},
                                {form.WTextBox.Text, form.PTextBox.Text, form.VTextBox.Text, form.ValTextBox.Text, form.GTextBox.Text, form.DTextBox.Text, form.IDTextBox.Text})
                   Assert.Equal("Mix", form.CommandBox.SelectedItem)
                   Ui.Click(Ui.Well(form.DestinationPlate, "H1"))
                   ' A destination well that belongs to no command shows "Not assigned" as its
                   ' group.
                   Assert.Equal({"H1", "Not assigned", "Destination plate 96-well"}, {form.WTextBox.Text, form.GTextBox.Text, form.DTextBox.Text})
               End Sub)
    End Sub

    <Fact>
    Sub RemoveFromGroupFreesWellsAndDropsAnEmptiedCommand()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim group As WellGroup = Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"C3"})
                   Ui.Click(Ui.Well(form.SourcePlate, "A1"))
                   ' Removing A1 zeroes its volume, but the command survives while B1 is still in
                   ' it, and the destination C3 keeps its 7.
                   Ui.Well(form.SourcePlate, "A1").DeleteFromGroup.PerformClick()
                   Assert.Null(Ui.Well(form.SourcePlate, "A1").Group)
                   Assert.Equal(0, Ui.Well(form.SourcePlate, "A1").Volume)
                   Assert.Equal(7, Ui.Well(form.DestinationPlate, "C3").Volume)
                   Assert.Equal({"Mix"}, form.CommandBox.Items.Cast(Of String))
                   Ui.Click(Ui.Well(form.SourcePlate, "B1"))
                   ' Removing the last source well drops the whole command. No groups or command
                   ' box entries remain, C3 is freed and the grid is empty.
                   Ui.Well(form.SourcePlate, "B1").DeleteFromGroup.PerformClick()
                   Assert.Empty(form.Groups)
                   Assert.Equal(0, form.CommandBox.Items.Count)
                   Assert.Null(Ui.Well(form.DestinationPlate, "C3").Group)
                   Assert.Empty(Ui.Rows(form))
               End Sub)
    End Sub

    <Fact>
    Sub HighlightTogglesTheWell()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim target As Well = Ui.Well(form.SourcePlate, "D4")
                   ' The menu item toggles the highlight, so a second click returns the well to
                   ' unhighlighted.
                   target.HighlightToolStripMenuItem.PerformClick()
                   Assert.True(target.Highlighted)
                   target.HighlightToolStripMenuItem.PerformClick()
                   Assert.False(target.Highlighted)
               End Sub)
    End Sub

    <Fact>
    Sub SampleNameModeDrawsTheSampleIdInsteadOfIndexAndVolume()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim target As Well = Ui.Well(form.SourcePlate, "A1")
                   target.SampleID = "ABC-0123"
                   ' draw renders the well to a bitmap and collects every pixel's ARGB value, so
                   ' two renderings can be compared exactly.
                   Dim draw = Function()
                                  Dim image As New Bitmap(target.Width, target.Height)
                                  target.DrawToBitmap(image, New Rectangle(0, 0, target.Width, target.Height))
                                  Dim pixels As New List(Of Integer)
                                  For x As Integer = 0 To image.Width - 1
                                      For y As Integer = 0 To image.Height - 1
                                          pixels.Add(image.GetPixel(x, y).ToArgb())
                                      Next
                                  Next
                                  Return pixels
                              End Function
                   Dim indexVolume = draw()
                   form.SourceToolStripComboBox.SelectedItem = "Sample name"
                   Dim sampleName = draw()
                   Assert.NotEqual(indexVolume, sampleName)
                   ' Switching back must reproduce the first rendering pixel for pixel, which
                   ' shows the display mode leaves nothing behind.
                   form.SourceToolStripComboBox.SelectedItem = "Index/Volume"
                   Assert.Equal(indexVolume, draw())
               End Sub)
    End Sub
End Class
