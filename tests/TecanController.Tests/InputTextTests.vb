Imports TecanController

''' <summary>
''' Checks the actions that ask for a line of text: renaming, setting volumes, refusing values that
''' are not numbers, and cancelling.
''' </summary>
Public Class InputTextTests
    <Fact>
    Sub RenameSelectedGroupRenamesTheCommandAndKeepsItsWells()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim group As WellGroup = Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"C3"})
                   form.CommandBox.SelectedItem = "Mix"
                   Ui.AnswerInput("Buffer")
                   ' Rename changes the name on the same WellGroup, so the wells on both plates
                   ' still point to it and the list shows the new name.
                   form.RenameGroupToolStripButton.PerformClick()
                   Assert.Equal("Buffer", group.GroupName)
                   Assert.Equal({"Buffer"}, form.CommandBox.Items.Cast(Of String))
                   Assert.Same(group, Ui.Well(form.SourcePlate, "B1").Group)
                   Assert.Same(group, Ui.Well(form.DestinationPlate, "C3").Group)
               End Sub)
    End Sub

    <Fact>
    Sub SetVolumeToCheckedGroupsSetsSourcesAndSumsDestinations()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"A1"})
                   Ui.MakeCommand(form, "Other", 3, {"A2"}, {"A2"})
                   form.CommandBox.SetItemChecked(form.CommandBox.Items.IndexOf("Mix"), True)
                   Ui.AnswerInput("12")
                   ' Only the checked command Mix changes: its sources A1 and B1 become 12,
                   ' destination A1 sums to 24, and Other's A2 keeps 3.
                   form.SetGroupVolToolStripButton.PerformClick()
                   Assert.Equal(12, Ui.Well(form.SourcePlate, "B1").Volume)
                   Assert.Equal(24, Ui.Well(form.DestinationPlate, "A1").Volume)
                   Assert.Equal(3, Ui.Well(form.SourcePlate, "A2").Volume)
                   ' The third row is Other's, since A2 is position 9 on both plates.
                   Assert.Equal({"," & "Source plate 96-well,1,Destination plate 96-well,1,12",
                                 ",Source plate 96-well,2,Destination plate 96-well,1,12",
                                 ",Source plate 96-well,9,Destination plate 96-well,9,3"}, Ui.Rows(form))
               End Sub)
    End Sub

    <Fact>
    Sub ChangeVolumeSetsTheSelectedSourceWells()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"A1"})
                   Ui.Click(Ui.Well(form.SourcePlate, "B1"))
                   Ui.AnswerInput("5")
                   ' Change volume acts only on the selected source well, so B1 becomes 5, A1
                   ' keeps 7, and destination A1 sums 7 + 5 = 12.
                   Ui.Well(form.SourcePlate, "B1").ChangeVolumeToolStripMenuItem.PerformClick()
                   Assert.Equal(7, Ui.Well(form.SourcePlate, "A1").Volume)
                   Assert.Equal(5, Ui.Well(form.SourcePlate, "B1").Volume)
                   Assert.Equal(12, Ui.Well(form.DestinationPlate, "A1").Volume)
                   Assert.Equal(",Source plate 96-well,2,Destination plate 96-well,1,5", Ui.Rows(form)(1))
               End Sub)
    End Sub

    <Fact>
    Sub VolumesThatAreNotNumbersAreRefusedWithAMessage()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim seen As New List(Of String)
                   Ui.SelectWells(Ui.Well(form.SourcePlate, "A1"), Ui.Well(form.SourcePlate, "B1"))
                   ' The first OK with "seven" is refused with a message and the same dialog stays
                   ' usable; the second OK with 7 creates the only command.
                   Ui.Answer(Function(f) TypeOf f Is NewGroup,
                             Sub(f)
                                 Dim dialog As NewGroup = f
                                 dialog.NameTextBox.Text = "Mix"
                                 dialog.VolumeTextBox.Text = "seven"
                                 Ui.AnswerMessage(seen)
                                 dialog.OKButton.PerformClick()
                                 dialog.VolumeTextBox.Text = "7"
                                 dialog.OKButton.PerformClick()
                             End Sub)
                   form.SetTargetWellsToolStripButton.PerformClick()
                   Assert.Single(form.Groups)
                   Ui.Click(Ui.Well(form.SourcePlate, "A1"))
                   ' Each of the following entries, empty or "x", must give the same message and
                   ' change nothing.
                   Ui.AnswerInput("")
                   Ui.AnswerMessage(seen)
                   Ui.Well(form.SourcePlate, "A1").ChangeVolumeToolStripMenuItem.PerformClick()
                   form.CommandBox.SetItemChecked(0, True)
                   Ui.AnswerInput("x")
                   Ui.AnswerMessage(seen)
                   form.SetGroupVolToolStripButton.PerformClick()
                   form.VTextBox.Text = "x"
                   Ui.AnswerMessage(seen)
                   Ui.Key(form.VTextBox, "OnKeyDown", Keys.Enter)
                   Ui.AnswerMessage(seen)
                   ' Validated repeats the check made on Enter, so the bad text in the volume box
                   ' is reported twice.
                   Ui.Raise(form.VTextBox, "OnValidated", EventArgs.Empty)
                   form.TotalVolumeTextBox.Text = ""
                   Ui.AnswerMessage(seen)
                   form.SetTotalVolumeButton.PerformClick()
                   ' That is six messages, one per refused entry, while the grouped wells A1 and
                   ' B1 still hold 7 and every other source well holds 0.
                   Assert.Equal(Enumerable.Repeat("Volume must be a number!", 6), seen)
                   Assert.True(form.SourcePlate.Wells.All(Function(w) w.Volume = If(w.Group Is Nothing, 0, 7)))
               End Sub)
    End Sub

    <Fact>
    Sub CancelLeavesNamesAndVolumesAsTheyWere()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Dim group As WellGroup = Ui.MakeCommand(form, "Mix", 7, {"A1"}, {"A1"})
                   form.CommandBox.SelectedItem = "Mix"
                   ' A cancelled dialog must leave the name and the volume as they were, even
                   ' though text was entered.
                   Ui.AnswerInput("Buffer", confirm:=False)
                   form.RenameGroupToolStripButton.PerformClick()
                   Ui.Click(Ui.Well(form.SourcePlate, "A1"))
                   Ui.AnswerInput("5", confirm:=False)
                   Ui.Well(form.SourcePlate, "A1").ChangeVolumeToolStripMenuItem.PerformClick()
                   Assert.Equal("Mix", group.GroupName)
                   Assert.Equal(7, Ui.Well(form.SourcePlate, "A1").Volume)
               End Sub)
    End Sub
End Class
