Imports TecanController

''' <summary>
''' Checks the start-up state and how each new plate is built.
''' </summary>
Public Class PlateTests
    <Fact>
    Sub StartSetsAutosaveMenuCheckAndTimerFromSavedSetting()
        Ui.Run(Sub()
                   ' The stored setting is shared, so it is forced on here and restored in
                   ' Finally.
                   Dim saved As Boolean = Global.TecanController.My.Settings.Autosave
                   Try
                       Global.TecanController.My.Settings.Autosave = True
                       Dim form As Master = Ui.ShowMaster()
                       Assert.Equal("TecanCommander v1.2", form.Text)
                       Assert.True(form.AutosaveToolStripMenuItem.Checked)
                       Assert.True(form.AutosaveTimer.Enabled)
                   Finally
                       Global.TecanController.My.Settings.Autosave = saved
                   End Try
               End Sub)
    End Sub

    <Theory>
    <InlineData("New96wellSource", 96, 9, "Source plate 96-well")>
    <InlineData("New384wellSource", 384, 17, "Source plate 384-well")>
    <InlineData("New96wellTarget", 96, 9, "Destination plate 96-well")>
    <InlineData("New384wellTarget", 384, 17, "Destination plate 384-well")>
    Sub NewPlateMenuBuildsWellsColumnByColumn(ByVal item As String, ByVal count As Integer, ByVal a2 As Integer, ByVal name As String)
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowMaster()
                   ' The menu item is found by name through reflection, non-public properties
                   ' included, so one theory covers all four plate menus.
                   CType(form.GetType().GetProperty(item, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(form), ToolStripMenuItem).PerformClick()
                   Dim destination As Boolean = item.EndsWith("Target")
                   Dim plate As Plate = If(destination, form.DestinationPlate, form.SourcePlate)
                   Assert.Equal(count, plate.Wells.Count)
                   Assert.Equal(destination, plate.IsDestination)
                   Assert.Equal("A1", plate.Wells(0).AlphaNumericPostion)
                   Assert.Equal("B1", plate.Wells(1).AlphaNumericPostion)
                   ' Wells are numbered down each column first, so A2 comes after the last row of
                   ' column 1: position 9 on an 8-row 96-well plate and 17 on a 16-row 384-well
                   ' plate.
                   Assert.Equal("A2", plate.Wells(a2 - 1).AlphaNumericPostion)
                   Assert.Equal(a2, plate.Wells(a2 - 1).Position)
                   Assert.Equal(If(count = 96, "H12", "P24"), plate.Wells(count - 1).AlphaNumericPostion)
                   Assert.Equal(name, If(destination, form.DestinationPlateNameTextBox, form.SourcePlateNameTextBox).Text)
                   ' The new plate must be the only control in its group box.
                   Assert.Same(plate, If(destination, form.TargetGroupBox, form.SourceGroupBox).Controls.Cast(Of Control).Single())
               End Sub)
    End Sub

    <Fact>
    Sub NewSourcePlateClearsTheCommands()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   Ui.MakeCommand(form, "Mix", 7, {"A1"}, {"A1"})
                   Assert.Single(form.Groups)
                   ' Replacing the source plate drops all commands and all rows.
                   form.New384wellSource.PerformClick()
                   Assert.Empty(form.Groups)
                   Assert.Equal(0, form.CommandBox.Items.Count)
                   Assert.Empty(Ui.Rows(form))
               End Sub)
    End Sub
End Class
