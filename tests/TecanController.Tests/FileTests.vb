Imports TecanController

''' <summary>
''' Sends projects, old-format files and worklists through the file menus and checks what comes
''' back.
''' </summary>
Public Class FileTests
    ''' <summary>
    ''' Builds a fresh form and clicks the menu item that item picks, with project as the file, so
    ''' one helper serves both the project menu and the old-format menu.
    ''' </summary>
    Private Shared Function Open(ByVal item As Func(Of Master, ToolStripMenuItem), ByVal project As String) As Master
        Dim form As Master = Ui.ShowMaster()
        Ui.AnswerFile(project)
        item(form).PerformClick()
        Return form
    End Function

    <Fact>
    Sub SavedProjectOpensAgainWithPlatesWellsAndCommands()
        ' The save and the load happen on two separate forms, so everything the second form sees
        ' came from the file.
        Dim project As String = Path.Combine(Ui.TempFolder(), "project.txt")
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowMaster()
                   form.New384wellSource.PerformClick()
                   form.New96wellTarget.PerformClick()
                   form.SourcePlateNameTextBox.Text = "Stock"
                   Ui.Key(form.SourcePlateNameTextBox, "OnKeyDown", Keys.Enter)
                   Ui.MakeCommand(form, "Named", 7, {"A1", "B1"}, {"A1"}, Color.Red)
                   ' Argb uses a colour with no known name, so the test covers an arbitrary ARGB
                   ' colour as well as a named one like Red.
                   Ui.MakeCommand(form, "Argb", 3, {"C2"}, {"H12", "G12"}, Color.FromArgb(255, 10, 20, 30))
                   form.IDTextBox.Text = "S-2"
                   ' After loading, the test expects S-2 on C2, the source well of the last
                   ' command.
                   Ui.Key(form.IDTextBox, "OnKeyDown", Keys.Enter)
                   Ui.Well(form.SourcePlate, "P24").HighlightToolStripMenuItem.PerformClick()
                   Ui.Well(form.SourcePlate, "P24").MyValue = 1.5
                   ' H12 is set to 99 by hand, but after loading it reads 3, the volume of Argb's
                   ' source C2, so the hand-set value is not what comes back.
                   Ui.Well(form.DestinationPlate, "H12").Volume = 99
                   Ui.AnswerFile(project)
                   form.SaveProjectAsToolStripMenuItem.PerformClick()
               End Sub)
        Ui.Run(Sub()
                   Dim form As Master = Open(Function(f) f.LoadProjectToolStripMenuItem, project)
                   Assert.Equal({384, 96}, {form.SourcePlate.PlateType, form.DestinationPlate.PlateType})
                   Assert.Equal({"Stock", "Destination plate 96-well"}, {form.SourcePlateNameTextBox.Text, form.DestinationPlate.PlateName})
                   Assert.Equal("S-2", Ui.Well(form.SourcePlate, "C2").SampleID)
                   Assert.True(Ui.Well(form.SourcePlate, "P24").Highlighted)
                   Assert.False(Ui.Well(form.SourcePlate, "O24").Highlighted)
                   Assert.Equal(1.5F, Ui.Well(form.SourcePlate, "P24").MyValue)
                   ' The list puts Argb before Named, while Groups still has Named first.
                   Assert.Equal({"Argb", "Named"}, form.CommandBox.Items.Cast(Of String))
                   Dim named As WellGroup = form.Groups(0), argb As WellGroup = form.Groups(1)
                   Assert.Equal(Color.Red, named.GroupColor)
                   Assert.Equal(Color.FromArgb(255, 10, 20, 30), argb.GroupColor)
                   Assert.Equal({"A1", "B1"}, named.SourceWells.Select(Function(w) w.AlphaNumericPostion))
                   ' The destination wells come back as G12, H12, even though they were added as
                   ' H12, G12.
                   Assert.Equal({"G12", "H12"}, argb.DestinationWells.Select(Function(w) w.AlphaNumericPostion))
                   Assert.Same(argb, Ui.Well(form.DestinationPlate, "H12").Group)
                   Assert.Equal(7, Ui.Well(form.SourcePlate, "B1").Volume)
                   ' A1 sums Named's two sources, 7 + 7 = 14, and H12 gets 3 from C2; the rows are
                   ' 2 × 1 for Named plus 1 × 2 for Argb, which is 4.
                   Assert.Equal({14, 3}, {Ui.Well(form.DestinationPlate, "A1").Volume, Ui.Well(form.DestinationPlate, "H12").Volume})
                   Assert.Equal(4, Ui.Rows(form).Count)
               End Sub)
    End Sub

    <Fact>
    Sub OldFormatOpensWellsWithoutHighlightedLine()
        Dim project As String = Path.Combine(Ui.TempFolder(), "old.txt")
        ' The old format names wells by number only and has no Highlighted line; on a 96-well
        ' plate, source position 2 is B1 and destination position 3 is C1.
        File.WriteAllLines(project, {"<SourcePlate96>", "PlateName=Old", "<Well>", "Position=2", "SampleID=S-1", "Volume=5", "Value=0", "<Well\>", "<SourcePlate\>",
                                     "<DestinationPlate96>", "PlateName=Target", "<Well>", "Position=3", "SampleID=", "Volume=0", "Value=0", "<Well\>", "<DestinationPlate\>",
                                     "<Group>", "GroupName=G", "Color=Color [Red]", "<SW>", "Position=2", "<SW\>", "<DW>", "Position=3", "<DW\>", "<Group\>"})
        Ui.Run(Sub()
                   Dim form As Master = Open(Function(f) f.OpenOldFormatToolStripMenuItem, project)
                   Assert.Equal("Old", form.SourcePlate.PlateName)
                   Assert.Equal({"S-1", "5"}, {Ui.Well(form.SourcePlate, "B1").SampleID, Ui.Well(form.SourcePlate, "B1").Volume.ToString()})
                   Assert.Equal({"G"}, form.CommandBox.Items.Cast(Of String))
                   ' C1 takes the volume 5 from its single source B1, and the only row pairs the
                   ' two.
                   Assert.Equal(5, Ui.Well(form.DestinationPlate, "C1").Volume)
                   Assert.Equal({"S-1,Old,2,Target,3,5"}, Ui.Rows(form))
               End Sub)
    End Sub

    <Fact>
    Sub ProjectWithoutSourcePlateOpensAndAnUnreadableOneIsReportedAndReleased()
        Dim folder As String = Ui.TempFolder()
        Dim project As String = Path.Combine(folder, "target.txt"), old As String = Path.Combine(folder, "old.txt")
        ' The first file holds a destination plate only; the second is in the old format and is
        ' loaded through the project menu below, which must report it.
        File.WriteAllLines(project, {"<DestinationPlate96>", "PlateName=Target", "<Well>", "Position=3", "SampleID=D-3", "Volume=0", "Value=0", "Highlighted=False", "<Well\>", "<DestinationPlate\>"})
        File.WriteAllLines(old, {"<SourcePlate96>", "PlateName=Old", "<Well>", "Position=2", "SampleID=S-1", "Volume=5", "Value=0", "<Well\>", "<SourcePlate\>"})
        Ui.Run(Sub()
                   Dim form As Master = Open(Function(f) f.LoadProjectToolStripMenuItem, project)
                   Assert.Null(form.SourcePlate)
                   Assert.Equal("D-3", Ui.Well(form.DestinationPlate, "C1").SampleID)
               End Sub)
        Ui.Run(Sub()
                   Dim seen As New List(Of String)
                   Ui.AnswerMessage(seen)
                   Dim form As Master = Open(Function(f) f.LoadProjectToolStripMenuItem, old)
                   ' Only the fixed start of the message is checked.
                   Assert.StartsWith("Could not read the project: ", seen.Single())
                   ' Opening the file with no sharing throws if the failed load left it open, so
                   ' this step shows the reader was closed.
                   File.Open(old, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
               End Sub)
    End Sub

    <Fact>
    Sub AutosaveMenuTogglesTimerAndSettingAndATickWritesTheProject()
        Dim folder As String = Ui.TempFolder()
        ' The tick's file is read back from Autosave\Project_Autosave.txt under the folder, so the
        ' subfolder is made here and the current directory is pointed at the folder before the
        ' tick.
        Directory.CreateDirectory(Path.Combine(folder, "Autosave"))
        Dim autosave As String = Path.Combine(folder, "Autosave", "Project_Autosave.txt")
        ' The setting and the current directory are process-wide, so both are saved here and
        ' restored in Finally.
        Dim savedSetting As Boolean = Global.TecanController.My.Settings.Autosave
        Dim savedDirectory As String = Environment.CurrentDirectory
        Try
            Global.TecanController.My.Settings.Autosave = False
            Ui.Run(Sub()
                       Dim form As Master = Ui.ShowPlates()
                       ' Each click flips the menu item and sets both the timer and the stored
                       ' setting to match.
                       form.AutosaveToolStripMenuItem.PerformClick()
                       Assert.True(form.AutosaveTimer.Enabled)
                       Assert.True(Global.TecanController.My.Settings.Autosave)
                       form.AutosaveToolStripMenuItem.PerformClick()
                       Assert.False(form.AutosaveTimer.Enabled)
                       Assert.False(Global.TecanController.My.Settings.Autosave)
                       Ui.MakeCommand(form, "Mix", 7, {"A1"}, {"A1"})
                       Environment.CurrentDirectory = folder
                       ' The tick is raised directly, so it writes the project even though the
                       ' timer is now off.
                       Ui.Raise(form.AutosaveTimer, "OnTick", EventArgs.Empty)
                   End Sub)
            Ui.Run(Sub()
                       Dim form As Master = Open(Function(f) f.LoadProjectToolStripMenuItem, autosave)
                       Assert.Equal({"Mix"}, form.CommandBox.Items.Cast(Of String))
                       Assert.Equal(7, Ui.Well(form.DestinationPlate, "A1").Volume)
                   End Sub)
        Finally
            Environment.CurrentDirectory = savedDirectory
            Global.TecanController.My.Settings.Autosave = savedSetting
        End Try
    End Sub

    <Fact>
    Sub WorklistHasOneLinePerRowWithOrWithoutTheName()
        Dim folder As String = Ui.TempFolder()
        Ui.Run(Sub()
                   Dim form As Master = Ui.ShowPlates()
                   ' C3 is position (3 − 1) × 8 + 3 = 19, and each of Mix's two sources gives one
                   ' line.
                   Ui.MakeCommand(form, "Mix", 7, {"A1", "B1"}, {"C3"})
                   Ui.Click(Ui.Well(form.SourcePlate, "B1"))
                   form.IDTextBox.Text = "S-2"
                   Ui.Key(form.IDTextBox, "OnKeyDown", Keys.Enter)
                   Ui.AnswerFile(Path.Combine(folder, "plain.csv"))
                   form.SaveWorklistToolStripMenuItem.PerformClick()
                   form.NoNameCheckBox.Checked = False
                   Ui.AnswerFile(Path.Combine(folder, "named.csv"))
                   form.SaveWorklistToolStripMenuItem.PerformClick()
               End Sub)
        ' The first file, saved while NoNameCheckBox was still checked, has no sample ID field;
        ' the second leads each line with the sample ID, which is empty for A1 and S-2 for B1.
        Assert.Equal({"Source plate 96-well,1,Destination plate 96-well,19,7", "Source plate 96-well,2,Destination plate 96-well,19,7"},
                     File.ReadAllLines(Path.Combine(folder, "plain.csv")))
        Assert.Equal({",Source plate 96-well,1,Destination plate 96-well,19,7", "S-2,Source plate 96-well,2,Destination plate 96-well,19,7"},
                     File.ReadAllLines(Path.Combine(folder, "named.csv")))
    End Sub
End Class
