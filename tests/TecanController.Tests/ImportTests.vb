Imports TecanController

''' <summary>
''' Imports DrOligo reports (tab-separated lines of well and sample ID) and checks the plates and
''' commands made from them.
''' </summary>
Public Class ImportTests
    ''' <summary>
    ''' Writes the lines to a report file and imports it through a new form's menu item.
    ''' </summary>
    Private Shared Function Import(ByVal ParamArray lines() As String) As Master
        Dim report As String = Path.Combine(Ui.TempFolder(), "report.txt")
        File.WriteAllLines(report, lines)
        Dim form As Master = Ui.ShowMaster()
        Ui.AnswerFile(report)
        form.ImportDrOligoReportToolStripMenuItem.PerformClick()
        Return form
    End Function

    <Fact>
    Sub ImportMakesOneCommandPerSampleIdPrefix()
        Ui.Run(Sub()
                   ' Sample IDs with the same prefix form one command, so ABC-01 and ABC-02 group
                   ' A1 and B1, XYZ-01 groups C2, and the trailing empty line adds nothing.
                   Dim form As Master = Import("A1" & vbTab & "ABC-01", "B1" & vbTab & "ABC-02", "C2" & vbTab & "XYZ-01", "")
                   Assert.Equal(384, form.SourcePlate.PlateType)
                   Assert.Equal("384well", form.SourcePlate.PlateName)
                   Assert.Equal(96, form.DestinationPlate.PlateType)
                   Assert.Equal("96well", form.DestinationPlateNameTextBox.Text)
                   Assert.Equal({"ABC", "XYZ"}, form.CommandBox.Items.Cast(Of String))
                   Dim abc As WellGroup = form.Groups(0), xyz As WellGroup = form.Groups(1)
                   Assert.Equal({"A1", "B1"}, abc.SourceWells.Select(Function(w) w.AlphaNumericPostion))
                   Assert.Equal({"ABC-01", "ABC-02"}, abc.SourceWells.Select(Function(w) w.SampleID))
                   Assert.Equal({"C2"}, xyz.SourceWells.Select(Function(w) w.AlphaNumericPostion))
                   Assert.Same(xyz, Ui.Well(form.SourcePlate, "C2").Group)
                   ' The commands take colours in turn: Red for the first and Green for the
                   ' second.
                   Assert.Equal(Color.Red, abc.GroupColor)
                   Assert.Equal(Color.Green, xyz.GroupColor)
               End Sub)
    End Sub

    <Fact>
    Sub LinesWithOneFieldOrNoWellAreSkipped()
        Ui.Run(Sub()
                   Dim seen As New List(Of String)
                   Ui.AnswerMessage(seen)
                   ' The header and Z9 name no well on the plate and are skipped without a
                   ' message, while the single-field line is reported with its own text.
                   Dim form As Master = Import("Well" & vbTab & "Sample ID", "A1" & vbTab & "ABC-01", "Z9" & vbTab & "XYZ-01", "broken", "B1" & vbTab & "ABC-02")
                   Assert.Equal({"broken"}, seen)
                   Assert.Equal({"ABC"}, form.CommandBox.Items.Cast(Of String))
                   Assert.Equal({"A1", "B1"}, form.Groups.Single().SourceWells.Select(Function(w) w.AlphaNumericPostion))
                   Assert.Equal("ABC-01", Ui.Well(form.SourcePlate, "A1").SampleID)
               End Sub)
    End Sub
End Class
