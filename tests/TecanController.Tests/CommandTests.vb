Imports TecanController

''' <summary>
''' Drives the main form through its command workflow and checks the groups, well volumes and
''' transfer rows that result. Each row reads sample ID, source plate name, source position,
''' destination plate name, destination position and volume. Positions count down each column first,
''' so on a 96-well plate A1 is 1, B1 is 2, A2 is 9 and C3 is 19.
''' </summary>
Public Class CommandTests
    <Fact>
    Sub CreateCommandGivesNameColourVolumesAndOneRowPerPair()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   ' Two source wells times two destination wells give the four rows checked
                   ' below, one per source and destination pair, and each row carries the source
                   ' volume 7.
                   Dim group As WellGroup = Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"A1", "B1"}, Color.Blue)
                   Assert.Equal("Mix", group.GroupName)
                   Assert.Equal(Color.Blue, group.GroupColor)
                   Assert.Equal({"Mix"}, form.CommandBox.Items.Cast(Of String))
                   Assert.Equal(7, Ui.Well(form.SourcePlate, "B1").Volume)
                   ' A destination well's volume is the sum of the source volumes that feed it: 7
                   ' from A1 plus 7 from B1 gives 14.
                   Assert.Equal(14, Ui.Well(form.DestinationPlate, "B1").Volume)
                   ' The rows run source by source, and for each source they step through the
                   ' destinations in position order.
                   Assert.Equal({",Source plate 96-well,1,Destination plate 96-well,1,7",
                                 ",Source plate 96-well,1,Destination plate 96-well,2,7",
                                 ",Source plate 96-well,2,Destination plate 96-well,1,7",
                                 ",Source plate 96-well,2,Destination plate 96-well,2,7"}, Ui.Rows(form))
               End Sub)
    End Sub

    <Fact>
    Sub CreateCommandWithoutSourcePlateSaysNoPlate()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowMaster()
                   Dim seen As New List(Of String)
                   Ui.AnswerMessage(seen)
                   ' With no source plate, both the toolbar button and the menu item must refuse
                   ' with "No plate!" and create no group.
                   form.SetTargetWellsToolStripButton.PerformClick()
                   Ui.AnswerMessage(seen)
                   form.NewCommandToolStripMenuItem.PerformClick()
                   Assert.Equal({"No plate!", "No plate!"}, seen)
                   Assert.Empty(form.Groups)
               End Sub)
    End Sub

    <Fact>
    Sub AddToExistingGroupMovesTheSelectedWells()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim mix As WellGroup = Ui.MakeCommand(form, "Mix", 7, {"A1"}, {"A1"})
                   Ui.MakeCommand(form, "Other", 3, {"A2"}, {"A2"})
                   Ui.SelectWells(Ui.Well(form.SourcePlate, "A2"), Ui.Well(form.SourcePlate, "B2"))
                   ' Answering with the existing name Mix and volume 5 adds A2 and B2 to Mix
                   ' instead of making a second command.
                   Ui.AnswerNewGroup("Mix", 5)
                   Ui.Well(form.SourcePlate, "A2").AssignToolStripMenuItem.PerformClick()
                   ' A2 is taken from Other, and with its only source well gone, Other no longer
                   ' appears in the command list.
                   Assert.Equal({"A1", "A2", "B2"}, mix.SourceWells.Select(Function(w) w.AlphaNumericPostion))
                   Assert.Same(mix, Ui.Well(form.SourcePlate, "B2").Group)
                   ' Destination A1 now sums 7 + 5 + 5 = 17, so the well already in Mix keeps its
                   ' 7 and only the added wells take 5.
                   Assert.Equal(17, Ui.Well(form.DestinationPlate, "A1").Volume)
                   Assert.Equal({"Mix"}, form.CommandBox.Items.Cast(Of String))
               End Sub)
    End Sub

    <Fact>
    Sub TransferHereJoinsTheCommandOfTheSelectedSourceWells()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim mix As WellGroup = Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"A1"})
                   Ui.SelectWells(Ui.Well(form.SourcePlate, "A1"), Ui.Well(form.SourcePlate, "B1"))
                   ' With exactly the command's source wells selected, Transfer here adds D4 to
                   ' Mix.
                   Ui.Well(form.DestinationPlate, "D4").TransferHereToolStripMenuItem.PerformClick()
                   Assert.Same(mix, Ui.Well(form.DestinationPlate, "D4").Group)
                   ' D4 receives 7 from each of A1 and B1, giving 14, and the rows grow to 2
                   ' sources × 2 destinations = 4.
                   Assert.Equal(14, Ui.Well(form.DestinationPlate, "D4").Volume)
                   Assert.Equal(4, Ui.Rows(form).Count)
                   ' Only part of the command selected: the question's Yes joins it all the same.
                   Ui.Click(Ui.Well(form.SourcePlate, "A1"))
                   Dim seen As New List(Of String)
                   Ui.AnswerMessage(seen, "Yes")
                   ' Only A1 of Mix is selected, so exactly one question is asked; answering Yes
                   ' still adds E5 to the whole command, giving 2 × 3 = 6 rows.
                   Ui.Well(form.DestinationPlate, "E5").TransferHereToolStripMenuItem.PerformClick()
                   Assert.Single(seen)
                   Assert.Same(mix, Ui.Well(form.DestinationPlate, "E5").Group)
                   Assert.Equal(6, Ui.Rows(form).Count)
                   ' Onto a well already in the command: no row is added twice.
                   Ui.SelectWells(Ui.Well(form.SourcePlate, "A1"), Ui.Well(form.SourcePlate, "B1"))
                   ' D4 is already a destination of Mix, so the count stays at 6 and its pairs are
                   ' not added twice.
                   Ui.Well(form.DestinationPlate, "D4").TransferHereToolStripMenuItem.PerformClick()
                   Assert.Equal(6, Ui.Rows(form).Count)
                   ' Onto a well of another command: the well leaves it, with its rows.
                   Dim other As WellGroup = Ui.MakeCommand(form, "Other", 3, {"C1"}, {"A2"})
                   Ui.SelectWells(Ui.Well(form.SourcePlate, "A1"), Ui.Well(form.SourcePlate, "B1"))
                   ' Transferring Mix onto A2 takes the well and its C1-to-A2 row away from Other,
                   ' leaving 2 × 4 = 8 rows, all from Mix.
                   Ui.Well(form.DestinationPlate, "A2").TransferHereToolStripMenuItem.PerformClick()
                   Assert.Empty(other.DestinationWells)
                   Assert.Equal(8, Ui.Rows(form).Count)
                   Assert.DoesNotContain(Ui.Rows(form), Function(r) r.EndsWith(",3,Destination plate 96-well,9,3"))
               End Sub)
    End Sub

    <Fact>
    Sub CommandsWorkOnASourcePlateAlone()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowMaster()
                   form.New96wellSource.PerformClick()
                   ' Mix here has no destination wells and no destination plate exists, and the
                   ' command must still be built.
                   Dim mix As WellGroup = Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {})
                   Ui.Click(Ui.Well(form.SourcePlate, "C1"))
                   Ui.AnswerNewGroup("Mix", 7)
                   ' C1 joins Mix through Assign, but with no destination plate there is still not
                   ' a single row.
                   Ui.Well(form.SourcePlate, "C1").AssignToolStripMenuItem.PerformClick()
                   Assert.Equal({"A1", "B1", "C1"}, mix.SourceWells.Select(Function(w) w.AlphaNumericPostion))
                   Assert.Empty(Ui.Rows(form))
                   Ui.Click(Ui.Well(form.SourcePlate, "H12"))
                   ' Shift-clicking A1 while H12 is selected selects A1's whole command (A1, B1
                   ' and C1) and leaves H12 unselected.
                   Ui.Key(Ui.Well(form.SourcePlate, "A1"), "OnKeyDown", Keys.ShiftKey Or Keys.Shift)
                   Ui.Click(Ui.Well(form.SourcePlate, "A1"))
                   Ui.Key(Ui.Well(form.SourcePlate, "A1"), "OnKeyUp", Keys.ShiftKey)
                   Assert.Equal({"A1", "B1", "C1"}, Ui.Selected(form.SourcePlate))
                   Ui.Click(Ui.Well(form.SourcePlate, "H12"))
                   form.CommandBox.SelectedItem = "Mix"
                   ' Clicking a command in the list selects its wells and replaces the H12
                   ' selection.
                   Ui.Raise(form.CommandBox, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   Assert.Equal({"A1", "B1", "C1"}, Ui.Selected(form.SourcePlate))
                   ' Delete all empties both the group list and the command box and clears each
                   ' well's group.
                   form.DeleteAllButton.PerformClick()
                   Assert.Empty(form.Groups)
                   Assert.Equal(0, form.CommandBox.Items.Count)
                   Assert.Null(Ui.Well(form.SourcePlate, "A1").Group)
               End Sub)
    End Sub

    <Fact>
    Sub ToolbarAndDestinationWellMenuWorkBeforeAnySourcePlate()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowMaster()
                   ' A list click, a new destination plate, Set volume and Update all run here
                   ' before any source plate exists, and they must finish without error.
                   Ui.Raise(form.CommandBox, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   form.New96wellTarget.PerformClick()
                   form.SetTotalVolumeButton.PerformClick()
                   form.UpdateToolStripButton.PerformClick()
                   form.DestinationPlateNameTextBox.Text = "Assay"
                   Ui.Key(form.DestinationPlateNameTextBox, "OnKeyDown", Keys.Enter)
                   Assert.Equal("Assay", form.DestinationPlate.PlateName)
                   Dim target As Well = Ui.Well(form.DestinationPlate, "A1")
                   ' While there is no source plate, opening a destination well's context menu
                   ' hides Transfer here.
                   Ui.Raise(target.WellContextMenuStrip, "OnOpening", New System.ComponentModel.CancelEventArgs())
                   Assert.False(target.TransferHereToolStripMenuItem.Available)
                   Ui.AnswerNewGroup("", 7)
                   ' Assigning with an empty name creates no group, and so no rows.
                   target.AssignToolStripMenuItem.PerformClick()
                   Assert.Empty(form.Groups)
                   Assert.Empty(Ui.Rows(form))
               End Sub)
    End Sub

    <Fact>
    Sub SetVolumeToPlateSetsEverySourceWellAndDestinationTotalsFollow()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"A1"})
                   form.TotalVolumeTextBox.Text = "4"
                   ' Set total volume writes 4 into every source well, grouped or not; destination
                   ' A1 follows as 4 + 4 = 8, and the first row shows the new volume.
                   form.SetTotalVolumeButton.PerformClick()
                   Assert.True(form.SourcePlate.Wells.All(Function(w) w.Volume = 4))
                   Assert.Equal(8, Ui.Well(form.DestinationPlate, "A1").Volume)
                   Assert.Equal(",Source plate 96-well,1,Destination plate 96-well,1,4", Ui.Rows(form)(0))
               End Sub)
    End Sub

    <Fact>
    Sub RefreshViewDeselectsAllAndDropsEmptyCommands()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim empty As WellGroup = Ui.MakeCommand(form, "Empty", 7, {"A1"}, {"A1"})
                   Ui.MakeCommand(form, "Mix", 7, {"B1"}, {"B1"})
                   ' Clearing Empty's source wells directly gives Update a command with no sources
                   ' to drop.
                   empty.SourceWells.Clear()
                   Ui.Click(Ui.Well(form.SourcePlate, "C1"))
                   ' Update clears every selection on both plates, removes Empty from the list and
                   ' releases its destination well A1.
                   form.UpdateToolStripButton.PerformClick()
                   Assert.Empty(Ui.Selected(form.SourcePlate, form.DestinationPlate))
                   Assert.Equal({"Mix"}, form.CommandBox.Items.Cast(Of String))
                   Assert.Null(Ui.Well(form.DestinationPlate, "A1").Group)
               End Sub)
    End Sub

    <Fact>
    Sub VolumeAndSampleIdBoxesChangeSelectedSourceWellsAndNameBoxesRenamePlates()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"A1"})
                   Ui.Click(Ui.Well(form.DestinationPlate, "A1"))
                   Ui.Click(Ui.Well(form.SourcePlate, "A1"))
                   ' The boxes change only the selected source well: A1 goes to 9 and gets S-1, B1
                   ' keeps 7 and no ID, and destination A1 still has no ID.
                   form.VTextBox.Text = "9"
                   Ui.Key(form.VTextBox, "OnKeyDown", Keys.Enter)
                   form.IDTextBox.Text = "S-1"
                   Ui.Key(form.IDTextBox, "OnKeyDown", Keys.Enter)
                   Assert.Equal({9, 7}, {Ui.Well(form.SourcePlate, "A1").Volume, Ui.Well(form.SourcePlate, "B1").Volume})
                   Assert.Equal({"S-1", ""}, {Ui.Well(form.SourcePlate, "A1").SampleID, Ui.Well(form.SourcePlate, "B1").SampleID})
                   ' 9 from A1 plus 7 from B1.
                   Assert.Equal(16, Ui.Well(form.DestinationPlate, "A1").Volume)
                   Assert.Equal("", Ui.Well(form.DestinationPlate, "A1").SampleID)
                   form.SourcePlateNameTextBox.Text = "Stock"
                   Ui.Key(form.SourcePlateNameTextBox, "OnKeyDown", Keys.Enter)
                   form.DestinationPlateNameTextBox.Text = "Assay"
                   Ui.Key(form.DestinationPlateNameTextBox, "OnKeyDown", Keys.Enter)
                   ' Enter in each name box renames its plate, and the rows use the new names,
                   ' with S-1 leading A1's row.
                   Assert.Equal({"S-1,Stock,1,Assay,1,9", ",Stock,2,Assay,1,7"}, Ui.Rows(form))
               End Sub)
    End Sub

    <Fact>
    Sub CommandsListSelectsRecoloursAndDeletes()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim mix As WellGroup = Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"C3"})
                   Ui.MakeCommand(form, "Other", 3, {"A2"}, {"A2"})
                   Ui.MakeCommand(form, "Third", 2, {"A3"}, {"A3"})
                   ' With no command selected, rename and colour do nothing.
                   form.RenameGroupToolStripButton.PerformClick()
                   form.GroupColorToolStripButton.PerformClick()
                   Assert.Equal("Mix", mix.GroupName)
                   form.CommandBox.SelectedItem = "Mix"
                   Ui.Raise(form.CommandBox, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   ' Selecting Mix in the list selects its wells on both plates: A1 and B1 as
                   ' sources and C3 as destination.
                   Assert.Equal({"A1", "B1", "C3"}, Ui.Selected(form.SourcePlate, form.DestinationPlate))
                   Ui.AnswerColor(Color.FromArgb(255, 10, 20, 30))
                   form.GroupColorToolStripButton.PerformClick()
                   Assert.Equal(Color.FromArgb(255, 10, 20, 30), mix.GroupColor)
                   form.CommandBox.SetItemChecked(form.CommandBox.Items.IndexOf("Mix"), True)
                   form.CommandBox.SetItemChecked(form.CommandBox.Items.IndexOf("Third"), True)
                   ' Delete removes every checked command (here Mix and Third) and releases their
                   ' wells: A1 loses its group, C3 drops to volume 0, and only Other's one row
                   ' remains.
                   form.DelGroupToolStripButton.PerformClick()
                   Assert.Equal({"Other"}, form.CommandBox.Items.Cast(Of String))
                   Assert.Null(Ui.Well(form.SourcePlate, "A1").Group)
                   Assert.Equal(0, Ui.Well(form.DestinationPlate, "C3").Volume)
                   Assert.Single(Ui.Rows(form))
                   ' Delete all then clears the remaining command and its wells in the same way.
                   form.DeleteAllButton.PerformClick()
                   Assert.Empty(form.Groups)
                   Assert.Equal(0, form.CommandBox.Items.Count)
                   Assert.Empty(Ui.Rows(form))
                   Assert.Null(Ui.Well(form.SourcePlate, "A2").Group)
               End Sub)
    End Sub

    <Fact>
    Sub CommandTableWarnsWhileAGroupedSourceWellHasNoVolume()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   ' A grouped source well with volume 0 makes the report box show the warning
                   ' even with no destination wells; setting every source well to 5 clears it.
                   Ui.MakeCommand(form, "Mix", 0, {"A1"}, {})
                   Assert.Equal("WARNING! Zero volume transfers are present in commands!", form.ReportTextBox.Text)
                   form.TotalVolumeTextBox.Text = "5"
                   form.SetTotalVolumeButton.PerformClick()
                   Assert.Equal("", form.ReportTextBox.Text)
               End Sub)
    End Sub
End Class
