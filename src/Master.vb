' Runs a form for planning liquid transfers: it holds one source plate, one destination plate
' (Plate controls placed in two group boxes) and a list of WellGroup objects, each linking source
' wells to destination wells. Each action changes wells or groups and then calls the refresh
' routines at the end. Update_DW_Volume sums source volumes into grouped destination wells,
' UpdateCommandTable rebuilds the transfer grid from source wells, and UpdateGroupList refills
' CommandBox from Groups. Projects go to and from a line-based text file, a tab-separated sample
' list can be imported, and the grid is exported as CSV. Wells and groups point at each other, so
' code that links or unlinks one side must update the other.
Imports System.IO

Public Class Master

    'The absolutely essential VARIABLES
    Public SourcePlate As Plate = Nothing 'The source plate!
    Public DestinationPlate As Plate = Nothing 'The destination plate!
    Public WellControlKey As Boolean = False 'This is a BOOLEAN value that says whether or not the control key is pressed - used for bulk selection
    Public WellShiftKey As Boolean = False 'same for shift key
    ''' <summary>
    ''' Groups and objGroups reach the same list, and the routines below use both names. Assigning
    ''' Groups replaces the list object that every routine then reads.
    ''' </summary>
    Public Property Groups As List(Of WellGroup)
        Set(ByVal value As List(Of WellGroup))
            objGroups = value
        End Set
        Get
            Return objGroups
        End Get
    End Property
    ''' <summary>
    ''' Starts as an empty list, so the loops over groups can run before any group has been made.
    ''' </summary>
    Dim objGroups As New List(Of WellGroup)

    '''''''''''''''''''''''''
    ' SUBROUTINE : Master_Load
    ' PURPOSE    : quick settings check
    ''''''''''''''''''''''''
    Private Sub Master_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The stored setting drives both the menu check mark and the timer, so they start in
        ' agreement; AutosaveToolStripMenuItem_Click keeps the two and the setting in step
        ' afterwards.
        AutosaveToolStripMenuItem.Checked = My.Settings.Autosave
        AutosaveTimer.Enabled = My.Settings.Autosave
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : InitializeNew96Source
    ' PURPOSE    : Creates the in-form object
    ''''''''''''''''''''''''
    Public Sub InitializeNew96Source()
        ' Groups hold Well objects of the current source plate, so they are dropped before that
        ' plate is replaced; otherwise their SourceWells would point at wells that are no longer
        ' on screen.
        objGroups.Clear()
        ' Removes the previous plate control so the group box shows only the new one.
        SourceGroupBox.Controls.Clear()
        Dim tmpPlate As New Plate(96)
        ' Name is the control's name; PlateName is the text shown in the name box, written to the
        ' command table and saved in project files.
        tmpPlate.Name = "Plate96"
        tmpPlate.PlateName = "Source plate 96-well"
        tmpPlate.IsDestination = False

        tmpPlate.Location = New Point(10, 15)
        SourcePlate = tmpPlate
        SourceGroupBox.Controls.Add(tmpPlate)
        SourcePlateNameTextBox.Text = tmpPlate.PlateName

        ' With Groups now empty, the command table and CommandBox are both rebuilt empty.
        UpdateCommandTable()
        UpdateGroupList()
    End Sub

    ''' <summary>
    ''' Same steps as InitializeNew96Source, but with 384 wells.
    ''' </summary>
    Public Sub InitializeNew384Source()
        objGroups.Clear()
        SourceGroupBox.Controls.Clear()
        Dim tmpPlate As New Plate(384)
        tmpPlate.Name = "Plate384"
        tmpPlate.PlateName = "Source plate 384-well"
        tmpPlate.IsDestination = False
        tmpPlate.Location = New Point(10, 15)
        SourcePlate = tmpPlate

        SourceGroupBox.Controls.Add(tmpPlate)
        SourcePlateNameTextBox.Text = tmpPlate.PlateName

        UpdateCommandTable()
        UpdateGroupList()
    End Sub

    ''' <summary>
    ''' Unlike the source initialisers, this leaves Groups untouched and does not rebuild the
    ''' command table or group list.
    ''' </summary>
    Public Sub InitializeNew96Destination()
        TargetGroupBox.Controls.Clear()
        Dim tmpPlate As New Plate(96)
        tmpPlate.Name = "Plate96"
        tmpPlate.PlateName = "Destination plate 96-well"
        tmpPlate.IsDestination = True
        tmpPlate.Location = New Point(10, 15)
        DestinationPlate = tmpPlate

        TargetGroupBox.Controls.Add(tmpPlate)
        DestinationPlateNameTextBox.Text = tmpPlate.PlateName
    End Sub

    ''' <summary>
    ''' Same steps as InitializeNew96Destination, but with 384 wells.
    ''' </summary>
    Public Sub InitializeNew384Destination()
        TargetGroupBox.Controls.Clear()
        Dim tmpPlate As New Plate(384)
        tmpPlate.Name = "Plate384"
        tmpPlate.PlateName = "Destination plate 384-well"
        tmpPlate.IsDestination = True
        tmpPlate.Location = New Point(10, 15)
        DestinationPlate = tmpPlate

        TargetGroupBox.Controls.Add(tmpPlate)
        DestinationPlateNameTextBox.Text = tmpPlate.PlateName
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : AutosaveTimer_Tick
    ' PURPOSE    : timer to save project file periodically
    ''''''''''''''''''''''''
    Private Sub AutosaveTimer_Tick(sender As System.Object, e As System.EventArgs) Handles AutosaveTimer.Tick
        ' Any exception from the write is caught and dropped, so a failed autosave shows no
        ' message and the timer keeps ticking.
        Try
            ' The path is built from the current directory, and every tick overwrites the same
            ' file.
            WriteProject(My.Computer.FileSystem.CurrentDirectory + "\Autosave\Project_Autosave.txt")
        Catch ex As Exception

        End Try

    End Sub

    '''''''''''''''''''''''''''''
    ' SUBROUTINE : WriteProject
    ' PURPOSE    : factored out code for writing a save file
    '''''''''''''''''''''''''''
    Private Sub WriteProject(ByVal SaveFilePath As String)
        ' FileMode.Create truncates an existing file, so each save replaces the whole project.
        Dim fstrm As New FileStream(SaveFilePath, FileMode.Create)
        Dim swrtr As New StreamWriter(fstrm)

        ' Format: an opening tag line, key=value lines, and closing tags written with a backslash.
        ' The source plate comes first, then the destination plate, then the groups; OpenProject
        ' reads the fields of each section in this fixed order.
        If Not IsNothing(SourcePlate) Then
            ' PlateType chooses between the 96 and 384 opening tags; OpenProject reads the tag to
            ' decide which plate size to build.
            Select Case SourcePlate.PlateType
                Case 96
                    swrtr.WriteLine("<SourcePlate96>")
                Case 384
                    swrtr.WriteLine("<SourcePlate384>")
            End Select

            swrtr.WriteLine("PlateName=" & SourcePlate.PlateName)

            ' Each well is written as five fields in a fixed order. OpenProject reads them by
            ' position rather than by key, and in old format it expects only the first four.
            For Each objWell In SourcePlate.Wells
                swrtr.WriteLine("<Well>")
                swrtr.WriteLine("Position=" & objWell.Position)
                swrtr.WriteLine("SampleID=" & objWell.SampleID)
                swrtr.WriteLine("Volume=" & objWell.Volume)
                swrtr.WriteLine("Value=" & objWell.MyValue)
                ' A Boolean concatenated into a string becomes "True" or "False", which
                ' OpenProject converts back to a Boolean.
                swrtr.WriteLine("Highlighted=" & objWell.Highlighted)
                swrtr.WriteLine("<Well\>")
            Next

            swrtr.WriteLine("<SourcePlate\>")
        End If

        If Not IsNothing(DestinationPlate) Then
            Select Case DestinationPlate.PlateType
                Case 96
                    swrtr.WriteLine("<DestinationPlate96>")
                Case 384
                    swrtr.WriteLine("<DestinationPlate384>")
            End Select

            swrtr.WriteLine("PlateName=" & DestinationPlate.PlateName)

            ' Same well layout as the source plate, so one reading routine handles both plates.
            For Each objWell In DestinationPlate.Wells
                swrtr.WriteLine("<Well>")
                swrtr.WriteLine("Position=" & objWell.Position)
                swrtr.WriteLine("SampleID=" & objWell.SampleID)
                swrtr.WriteLine("Volume=" & objWell.Volume)
                swrtr.WriteLine("Value=" & objWell.MyValue)
                swrtr.WriteLine("Highlighted=" & objWell.Highlighted)
                swrtr.WriteLine("<Well\>")
            Next

            swrtr.WriteLine("<DestinationPlate\>")
        End If

        ' Groups store only the positions of their wells. On loading, each position is matched
        ' again against the plate wells that were created earlier in the file.
        For Each group In objGroups
            swrtr.WriteLine("<Group>")
            swrtr.WriteLine("GroupName=" & group.GroupName)
            ' Color.ToString gives "Color [Red]" for a named colour or "Color [A=255, R=10, G=20,
            ' B=30]" otherwise; DetectColor parses both forms.
            swrtr.WriteLine("Color=" & group.GroupColor.ToString)

            For Each objWell In group.SourceWells
                swrtr.WriteLine("<SW>")
                swrtr.WriteLine("Position=" & objWell.Position)
                swrtr.WriteLine("<SW\>")
            Next

            For Each objWell In group.DestinationWells
                swrtr.WriteLine("<DW>")
                swrtr.WriteLine("Position=" & objWell.Position)
                swrtr.WriteLine("<DW\>")
            Next

            swrtr.WriteLine("<Group\>")
        Next

        ' Closing the writer flushes its buffered text into the file before the stream underneath
        ' it is closed.
        swrtr.Close()
        fstrm.Close()
        swrtr.Dispose()
        fstrm.Dispose()
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : SaveProject
    ' PURPOSE    : by-hand function for saving project
    ''''''''''''''''''''''''
    Private Sub SaveProject()

        ' The "*.txt" name and the filter with an empty description limit the dialog's list to
        ' text files.
        MainSaveFileDialog.FileName = "*.txt"
        MainSaveFileDialog.Filter = "|*.txt"

        ' Nothing is written if the dialog is cancelled.
        If MainSaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            WriteProject(MainSaveFileDialog.FileName)
        End If

    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : OpenProject
    ' PURPOSE    : Opens project saved with SaveProject
    ''''''''''''''''''''''''
    Private Sub OpenProject(Optional ByVal OldFormat As Boolean = False)
        ' When OldFormat is True, each well section is read as four fields with no Highlighted
        ' line, and highlight stays False for every well.
        If MainOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' FileMode.Open requires the chosen file to exist.
            Dim fstrm As New FileStream(MainOpenFileDialog.FileName, FileMode.Open)
            Dim strrdr As New StreamReader(fstrm)

            Dim tmpLine As String = ""

            'reading characteristics
            Dim SourcePlateLocal As Boolean = False
            ' The two flags record which plate the following <Well> sections belong to; the
            ' opening and closing plate tags switch them.
            Dim DestinationPlateLocal As Boolean = False

            Dim WellSampleID As String = ""
            ' GroupWellPosition, WellPosition, WellVolume and WellValue are assigned from strings
            ' through Visual Basic's implicit conversion, so a non-numeric field throws and is
            ' caught below.
            Dim GroupWellPosition As Integer = 0 'position of a group's source or destination well
            Dim WellVolume As Integer = 0
            Dim WellValue As Single = 0
            Dim highlight As Boolean = False

            ' The group currently being read; <SW> and <DW> sections add wells to it.
            Dim tmpGroup As WellGroup = Nothing

            Dim groupname As String = ""
            ' Overwritten by DetectColor for every group before it is used.
            Dim groupcolor As Color = Color.WhiteSmoke
            Dim colourstring As String = ""
            Dim GroupSourceWells As New List(Of Well)
            Dim GroupDestinationWells As New List(Of Well)

            Dim WellPosition As Integer = 0

            ' Tags are compared as whole lines, including the closing forms with a backslash such
            ' as "<Well\>". Plate sections must come before groups, because <SW> and <DW> look
            ' wells up in the plates created earlier in the file. A source tag after the groups
            ' would clear them again through InitializeNew...Source.
            ' A file that can't be parsed is reported; the views below are still rebuilt and the
            ' file is closed.
            Try
                ' Peek returns -1 at the end of the stream, so reading stops after the last line.
                While strrdr.Peek > -1
                    tmpLine = strrdr.ReadLine

                    ' The line right after a plate tag is its PlateName line.
                    ' InitializeNew96Source also empties Groups, so any groups read before this
                    ' tag are lost.
                    If tmpLine = "<SourcePlate96>" Then
                        InitializeNew96Source()
                        ' Split("=")(1) keeps the text after the first '=', e.g. "PlateName=Plate
                        ' A" gives "Plate A".
                        SourcePlate.PlateName = strrdr.ReadLine.Split("=")(1)
                        SourcePlateNameTextBox.Text = SourcePlate.PlateName
                        ' From here on, well sections update the source plate until the closing
                        ' tag or a destination tag.
                        SourcePlateLocal = True
                    End If

                    If tmpLine = "<SourcePlate384>" Then
                        InitializeNew384Source()
                        SourcePlate.PlateName = strrdr.ReadLine.Split("=")(1)
                        SourcePlateNameTextBox.Text = SourcePlate.PlateName
                        SourcePlateLocal = True
                    End If

                    If tmpLine = "<SourcePlate\>" Then
                        SourcePlateLocal = False
                    End If

                    ' Fields are read in the order WriteProject writes them; reading does not
                    ' check the key names.
                    If tmpLine = "<Well>" Then
                        'positon, sampleid, volume, value, highlight
                        WellPosition = strrdr.ReadLine.Split("=")(1)
                        WellSampleID = strrdr.ReadLine.Split("=")(1)
                        WellVolume = strrdr.ReadLine.Split("=")(1)
                        WellValue = strrdr.ReadLine.Split("=")(1)
                        If OldFormat = False Then
                            ' "True" or "False" from the file converts to a Boolean here.
                            highlight = strrdr.ReadLine.Split("=")(1)
                        End If
                        ' Copies the fields into the existing well with the same Position; a
                        ' position that is not on the plate changes nothing.
                        If SourcePlateLocal = True Then
                            For Each objWell As Well In SourcePlate.Wells
                                If objWell.Position = WellPosition Then
                                    objWell.SampleID = WellSampleID
                                    objWell.Volume = WellVolume
                                    objWell.MyValue = WellValue
                                    objWell.Highlighted = highlight
                                    Exit For
                                End If
                            Next
                        End If

                        ' Checked separately from the source flag, but the destination tags clear
                        ' SourcePlateLocal, so a well section updates one plate at most.
                        If DestinationPlateLocal = True Then
                            For Each objWell As Well In DestinationPlate.Wells
                                If objWell.Position = WellPosition Then
                                    objWell.SampleID = WellSampleID
                                    objWell.Volume = WellVolume
                                    objWell.MyValue = WellValue
                                    objWell.Highlighted = highlight
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' Clearing SourcePlateLocal here means wells after this tag go to the
                    ' destination plate even if the source section had no closing tag.
                    If tmpLine = "<DestinationPlate96>" Then
                        InitializeNew96Destination()
                        DestinationPlate.PlateName = strrdr.ReadLine.Split("=")(1)
                        DestinationPlateNameTextBox.Text = DestinationPlate.PlateName
                        DestinationPlateLocal = True
                        SourcePlateLocal = False
                    End If

                    If tmpLine = "<DestinationPlate384>" Then
                        InitializeNew384Destination()
                        DestinationPlate.PlateName = strrdr.ReadLine.Split("=")(1)
                        DestinationPlateNameTextBox.Text = DestinationPlate.PlateName
                        DestinationPlateLocal = True
                        SourcePlateLocal = False
                    End If

                    If tmpLine = "<DestinationPlate\>" Then
                        DestinationPlateLocal = False
                    End If

                    ' The two lines after <Group> are the GroupName line and the Color line, in
                    ' that order.
                    If tmpLine = "<Group>" Then
                        groupname = strrdr.ReadLine.Split("=")(1)
                        ' Substring(6) drops the six characters of "Color=", e.g. "Color=Color
                        ' [Red]" leaves "Color [Red]" for DetectColor.
                        colourstring = strrdr.ReadLine.Substring(6)
                        groupcolor = DetectColor(colourstring)

                        ' New lists for each group, so groups never share a well list.
                        GroupSourceWells = New List(Of Well)
                        GroupDestinationWells = New List(Of Well)

                        tmpGroup = New WellGroup
                        tmpGroup.GroupName = groupname
                        tmpGroup.GroupColor = groupcolor
                        tmpGroup.SourceWells = GroupSourceWells
                        tmpGroup.DestinationWells = GroupDestinationWells
                        ' The group is added as soon as its header is read, so it stays in Groups
                        ' even if the file ends before its closing tag.
                        Groups.Add(tmpGroup)
                    End If

                    ' Links both ways: the group gets the source well, and the well gets the
                    ' group. UpdateCommandTable starts from each source well's Group, and
                    ' Update_DW_Volume starts from each destination well's Group.
                    If tmpLine = "<SW>" Then
                        GroupWellPosition = strrdr.ReadLine.Split("=")(1)
                        For Each objWell As Well In SourcePlate.Wells
                            If objWell.Position = GroupWellPosition Then
                                tmpGroup.SourceWells.Add(objWell)
                                objWell.Group = tmpGroup
                            End If
                        Next
                        ' Reset after each use, so one section's position never carries over to
                        ' the next.
                        GroupWellPosition = 0
                    End If

                    ' Same double link as for source wells, but matched against the destination
                    ' plate.
                    If tmpLine = "<DW>" Then
                        GroupWellPosition = strrdr.ReadLine.Split("=")(1)
                        For Each objWell As Well In DestinationPlate.Wells
                            If objWell.Position = GroupWellPosition Then
                                tmpGroup.DestinationWells.Add(objWell)
                                objWell.Group = tmpGroup
                            End If
                        Next
                        GroupWellPosition = 0
                    End If

                    ' Later <SW> or <DW> sections need a new <Group> header before they can be
                    ' attached.
                    If tmpLine = "<Group\>" Then
                        tmpGroup = Nothing
                    End If
                End While
            Catch ex As Exception
                ' The rebuilds and closing below still run after this message.
                MsgBox("Could not read the project: " & ex.Message)
            End Try

            ' Destination volumes of grouped wells are recomputed from source volumes here, which
            ' replaces the Volume values loaded for them. Grouped source wells are then repainted.
            Update_DW_Volume()
            Update_SW()
            UpdateGroupList()
            UpdateCommandTable()

            ' Closing the reader releases the file, so it can be saved over again.
            strrdr.Close()
            fstrm.Close()
            strrdr.Dispose()
            fstrm.Dispose()
        End If
    End Sub

    Private Sub OpenOldFormatToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenOldFormatToolStripMenuItem.Click
        ' Reads project files whose well sections have no Highlighted line.
        OpenProject(True)
    End Sub

    ''' <summary>
    ''' Reads a tab-separated list of well position and sample ID, builds a new 384-well source
    ''' plate and 96-well destination plate, and makes one group for each sample-ID prefix. Each
    ''' source well named in the list gets its sample ID and joins the group for its prefix.
    ''' </summary>
    Public Sub ImportDrOligo()
        If MainOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Empties the transfer grid before anything is read.
            CommandDataGridView.Rows.Clear()

            Dim fstrm As New FileStream(MainOpenFileDialog.FileName, FileMode.Open)
            Dim strrdr As New StreamReader(fstrm)

            Dim tmpString As String = ""
            Dim DrOligoList As New List(Of DrOligoWells)

            While strrdr.Peek > -1
                tmpString = strrdr.ReadLine
                ' Blank lines are skipped without a message.
                If tmpString = "" Then
                    'nothing
                Else
                    Try
                        ' Spaces are removed from both fields, so " A1 " and "A1" match the same
                        ' well later.
                        Dim splitstring() As String = tmpString.Split(Microsoft.VisualBasic.vbTab)

                        Dim tmpWell As New DrOligoWells
                        tmpWell.AlphaNumericPosition = splitstring(0).Replace(" ", "") 'strip whitespaces
                        tmpWell.SampleID = splitstring(1).Replace(" ", "")
                        DrOligoList.Add(tmpWell)
                    Catch ex As Exception
                        ' A line with no tab has no second field and throws here; the line is
                        ' shown in a message box and skipped, and reading continues.
                        MsgBox(tmpString)
                    End Try
                End If
            End While

            strrdr.Close()
            fstrm.Close()
            strrdr.Dispose()
            fstrm.Dispose()

            ' The plates are rebuilt only after the whole file has been read.
            ' InitializeNew384Source also empties Groups, so the loop below starts from no groups.
            InitializeNew384Source()
            InitializeNew96Destination()

            Dim HasGroup As Boolean = False
            Dim tmpGroupName As String = ""
            Dim tmpColorInt As Integer = 0

            For Each drWell As DrOligoWells In DrOligoList
                ' The group name is the sample ID up to the first '-', e.g. "ABC-12" gives "ABC";
                ' an ID with no '-' is its own group name.
                tmpGroupName = drWell.SampleID.Split("-")(0)
                HasGroup = False

                ' Groups are matched by name, so each prefix makes only one group.
                For Each objGroup As WellGroup In objGroups
                    If objGroup.GroupName = tmpGroupName Then
                        HasGroup = True
                        Exit For
                    End If
                Next

                If HasGroup = False Then
                    Dim tmpWellGroup As New WellGroup
                    tmpWellGroup.GroupName = tmpGroupName
                    ' Colour indexes run 0 to 17 and then wrap, so the 19th group gets the same
                    ' colour as the first.
                    tmpWellGroup.GroupColor = FindNewColor(tmpColorInt)
                    tmpWellGroup.SourceWells = New List(Of Well)
                    tmpWellGroup.DestinationWells = New List(Of Well)

                    objGroups.Add(tmpWellGroup)
                    tmpColorInt += 1

                    If tmpColorInt = 18 Then tmpColorInt = 0
                End If
            Next

            ' Fixed names replace those set by the initialisers and are copied into the name
            ' boxes.
            SourcePlate.PlateName = "384well"
            DestinationPlate.PlateName = "96well"
            SourcePlateNameTextBox.Text = SourcePlate.PlateName
            DestinationPlateNameTextBox.Text = DestinationPlate.PlateName


            'fill with samples
            Dim tmpWellObj As Well = Nothing
            ' Second pass: each listed position is matched to a source well by its alphanumeric
            ' position text.
            For Each drWell As DrOligoWells In DrOligoList
                tmpWellObj = Nothing
                For Each objWell As Well In SourcePlate.Wells
                    If objWell.AlphaNumericPostion = drWell.AlphaNumericPosition Then
                        tmpWellObj = objWell
                        Exit For
                    End If
                Next

                ' Recomputed from the sample ID in the same way as in the first pass, so it always
                ' names a group made there.
                tmpGroupName = drWell.SampleID.Split("-")(0)

                For Each objGroup As WellGroup In objGroups
                    ' A line whose position names no well (a header, say) fills nothing.
                    If objGroup.GroupName = tmpGroupName AndAlso Not IsNothing(tmpWellObj) Then
                        tmpWellObj.SampleID = drWell.SampleID
                        tmpWellObj.Group = objGroup
                        objGroup.SourceWells.Add(tmpWellObj)
                        Exit For
                    End If
                Next
            Next

            ' Groups made only from such lines have no wells.
            ClearEmptyGroups()
            ' No destination wells are assigned here, so the command table built during plate
            ' setup stays empty.
            UpdateGroupList()

            ' Repaints every source well so the new sample IDs and group colours show.
            For Each objWell As Well In SourcePlate.Wells
                objWell.Invalidate()
            Next
        End If
    End Sub



    ''' <summary>
    ''' Writes each row of the command grid as one comma-separated line. The cells are joined as
    ''' they are, with no quoting.
    ''' </summary>
    Public Sub ExportWorklist()
        MainSaveFileDialog.FileName = "*.csv"
        MainSaveFileDialog.Filter = "|*.csv"

        If MainSaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim fstrm As New FileStream(MainSaveFileDialog.FileName, FileMode.Create)
            Dim swrtr As New StreamWriter(fstrm)

            Dim str As String = ""

            ' With NoNameCheckBox checked, Cells(0), the sample ID, is left out. A row then gives
            ' e.g. "Source plate 96-well,1,Destination plate 96-well,5,10" instead of starting
            ' with "S1,".
            If NoNameCheckBox.Checked = True Then
                For tmpint As Integer = 0 To CommandDataGridView.Rows.Count - 2 'the number of the last row minus one (to account for index start at 0)
                    str = CommandDataGridView.Rows(tmpint).Cells(1).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(2).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(3).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(4).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(5).Value.ToString()
                    swrtr.WriteLine(str)
                Next
            Else
                ' Six fields in the column order UpdateCommandTable fills: sample ID, source plate
                ' name, source position, destination plate name, destination position, volume.
                For tmpint As Integer = 0 To CommandDataGridView.Rows.Count - 2 'the number of the last row minus one (to account for index start at 0)
                    str = CommandDataGridView.Rows(tmpint).Cells(0).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(1).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(2).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(3).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(4).Value.ToString() & "," & _
                        CommandDataGridView.Rows(tmpint).Cells(5).Value.ToString()
                    swrtr.WriteLine(str)
                Next
            End If


            ' Closing the writer flushes the last lines into the file.
            swrtr.Close()
            fstrm.Close()
            swrtr.Dispose()
            fstrm.Dispose()
        End If
    End Sub
#Region "Menu routines"

    '''''''''''''''''''''''''
    ' SUBROUTINE : ImportDrOligoReportToolStripMenuItem_Click
    ' PURPOSE    : Calls "ImportDrOligo()"
    ''''''''''''''''''''''''
    Private Sub ImportDrOligoReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportDrOligoReportToolStripMenuItem.Click
        ImportDrOligo()
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : SaveWorklistToolStripMenuItem_Click_1
    ' PURPOSE    : Calls "ExportWorklist()"
    ''''''''''''''''''''''''
    Private Sub SaveWorklistToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs) Handles SaveWorklistToolStripMenuItem.Click
        ExportWorklist()
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : SaveProjectAsToolStripMenuItem_Click
    ' PURPOSE    : Calls "SaveProject()"
    ''''''''''''''''''''''''
    Private Sub SaveProjectAsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveProjectAsToolStripMenuItem.Click
        SaveProject()
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : LoadProjectToolStripMenuItem_Click
    ' PURPOSE    : Calls "OpenProject()"
    ''''''''''''''''''''''''
    Private Sub LoadProjectToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LoadProjectToolStripMenuItem.Click
        ' False means each well section is read with its Highlighted line.
        OpenProject(False)
    End Sub

    Private Sub AutosaveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AutosaveToolStripMenuItem.Click
        ' Both the timer and the stored setting follow the item's Checked state.
        AutosaveTimer.Enabled = AutosaveToolStripMenuItem.Checked
        My.Settings.Autosave = AutosaveToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Needs a source plate. Opens the NewGroup dialog with an empty name box and Mode set to 1,
    ''' the same as SetTargetWellsToolStripButton_Click.
    ''' </summary>
    Private Sub NewCommandToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NewCommandToolStripMenuItem.Click
        If Not IsNothing(SourcePlate) Then
            NewGroup.NameTextBox.Text = ""
            NewGroup.Mode = 1
            NewGroup.ShowDialog()
        Else
            MsgBox("No plate!")
        End If
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : New96wellSource_Click
    ' PURPOSE    : Starts in-code creation of 96-well source plate
    ''''''''''''''''''''''''
    Private Sub New96wellSource_Click(sender As System.Object, e As System.EventArgs) Handles New96wellSource.Click
        InitializeNew96Source()
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : New384wellSource_Click
    ' PURPOSE    : Starts in-code creation of 384-well source plate
    ''''''''''''''''''''''''
    Private Sub New384wellSource_Click(sender As System.Object, e As System.EventArgs) Handles New384wellSource.Click
        InitializeNew384Source()
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : New96wellTarget_Click
    ' PURPOSE    : Starts in-code creation of 96-well dest. plate
    ''''''''''''''''''''''''
    Private Sub New96wellTarget_Click(sender As System.Object, e As System.EventArgs) Handles New96wellTarget.Click
        InitializeNew96Destination()
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : New384WellTarget_Click
    ' PURPOSE    : Starts in-code creation of 384-well dest. plate
    ''''''''''''''''''''''''
    Private Sub New384wellTarget_Click(sender As System.Object, e As System.EventArgs) Handles New384wellTarget.Click
        InitializeNew384Destination()
    End Sub

#End Region

#Region "Toolstrip routines"

    '''''''''''''''''''''''''
    ' SUBROUTINE : SetTargetWellsToolStripButton_Click
    ' PURPOSE    : allows the definition of a NEW GROUP for transfer betwen the SOURCE and TARGET plate
    ''''''''''''''''''''''''
    Private Sub SetTargetWellsToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles SetTargetWellsToolStripButton.Click
        ' Same steps as NewCommandToolStripMenuItem_Click.
        If Not IsNothing(SourcePlate) Then
            NewGroup.NameTextBox.Text = ""
            NewGroup.Mode = 1
            NewGroup.ShowDialog()
        Else
            MsgBox("No plate!")
        End If
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : SetTotalVolumeButton_Click
    ' PURPOSE    : Used to SET ALL wells to SAME volume as listed in the text box
    ''''''''''''''''''''''''
    Private Sub SetTotalVolumeButton_Click(sender As System.Object, e As System.EventArgs) Handles SetTotalVolumeButton.Click
        ' Every source well gets the volume, whether grouped or not. The text is checked once
        ' before the loop, so either all wells change or none do.
        If Not IsNothing(SourcePlate) Then
            If Not IsNumeric(TotalVolumeTextBox.Text) Then MsgBox("Volume must be a number!") : Exit Sub
            For Each objWell As Well In SourcePlate.Wells
                ' CInt rounds a .5 to the nearest even integer, e.g. "2.5" gives 2.
                objWell.Volume = CInt(TotalVolumeTextBox.Text)
                objWell.Invalidate()
            Next
        End If

        ' Runs even when there is no source plate; both routines check their own plate first.
        Update_DW_Volume()
        UpdateCommandTable()
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : UpdateToolStripButton_Click
    ' PURPOSE    : Used to deselect wells
    ''''''''''''''''''''''''
    Private Sub UpdateToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles UpdateToolStripButton.Click
        ' Clears the selection on both plates and repaints each well.
        If Not IsNothing(SourcePlate) Then
            For Each objWell As Well In SourcePlate.Wells
                objWell.Selected = False
                objWell.Invalidate()
            Next
        End If

        If Not IsNothing(DestinationPlate) Then
            For Each objWell As Well In DestinationPlate.Wells
                objWell.Selected = False
                objWell.Invalidate()
            Next
        End If

        ' Groups with no source wells are dropped before the table and list are rebuilt, so they
        ' don't appear in CommandBox.
        ClearEmptyGroups()
        UpdateCommandTable()
        Update_DW_Volume()
        UpdateGroupList()
    End Sub
#End Region

#Region "DrOligoImport"

    '''''''''''''''''''''''''
    ' SUBROUTINE : TestButton_Click
    ' PURPOSE    : USED FOR TESTING THE PROGRAM FUNCTIONS
    ''''''''''''''''''''''''
    Private Sub TestButton_Click(sender As System.Object, e As System.EventArgs) Handles TestButton.Click

    End Sub

#End Region

#Region "CommandBox functions"

    ''' <summary>
    ''' Does nothing before a source plate exists; the destination plate may be missing. Any
    ''' earlier selection is cleared first, so only the wells of the chosen command stay selected.
    ''' </summary>
    Private Sub SelectWellsFromCommandBox()
        Dim strCommand As String = CommandBox.SelectedItem
        If IsNothing(SourcePlate) Then Exit Sub

        For Each objWell As Well In SourcePlate.Wells
            objWell.Selected = False
        Next
        If Not IsNothing(DestinationPlate) Then
            For Each objWell As Well In DestinationPlate.Wells
                objWell.Selected = False
            Next
        End If

        ' Selection is by group name, so the wells of every group sharing the chosen name are
        ' selected.
        For Each objWell As Well In SourcePlate.Wells
            If Not IsNothing(objWell.Group) Then
                If objWell.Group.GroupName = strCommand Then
                    objWell.Selected = True
                End If
            End If
        Next

        If Not IsNothing(DestinationPlate) Then
            For Each objWell As Well In DestinationPlate.Wells
                If Not IsNothing(objWell.Group) Then
                    If objWell.Group.GroupName = strCommand Then
                        objWell.Selected = True
                    End If
                End If
            Next
        End If

        ' Repaints both plates after all selection changes, so each well is redrawn once.
        For Each objWell As Well In SourcePlate.Wells
            objWell.Invalidate()
        Next

        If Not IsNothing(DestinationPlate) Then
            For Each objWell As Well In DestinationPlate.Wells
                objWell.Invalidate()
            Next
        End If
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : CommandBox_MouseClick
    ' PURPOSE    : upon clicking a command, all wells within it are selected
    ''''''''''''''''''''''''
    Private Sub CommandBox_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles CommandBox.MouseClick
        SelectWellsFromCommandBox()
    End Sub

    Private Sub CommandBox_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CommandBox.KeyUp
        ' On KeyUp the list box has already moved its selection, so SelectedItem is the newly
        ' highlighted group.
        If e.KeyCode = Keys.Down Then
            SelectWellsFromCommandBox()
        End If
        If e.KeyCode = Keys.Up Then
            SelectWellsFromCommandBox()
        End If
    End Sub

    '''''''''''''''''''''''''''
    ' SUBROUTINE : DeleteAllButton_Click
    ' PURPOSE    : deletes ALL commands
    '''''''''''''''''''''''''''
    Private Sub DeleteAllButton_Click(sender As System.Object, e As System.EventArgs) Handles DeleteAllButton.Click
        If Not IsNothing(SourcePlate) Then
            ' Clears every group, then unlinks every well on both plates (the destination plate
            ' if there is one) and sets its volume to 0.
            Groups.Clear()

            For Each objWell As Well In SourcePlate.Wells
                objWell.Group = Nothing
                objWell.Volume = 0
                objWell.Invalidate()
            Next

            If Not IsNothing(DestinationPlate) Then
                For Each objWell As Well In DestinationPlate.Wells
                    objWell.Group = Nothing
                    objWell.Volume = 0
                    objWell.Invalidate()
                Next
            End If
        End If

        ' Runs even when there is no source plate, rebuilding both views from Groups.
        UpdateGroupList()
        UpdateCommandTable()
    End Sub

    '''''''''''''''''''''''''''
    ' SUBROUTINE : RenameGroupToolStripButton_Click
    ' PURPOSE    : renames a selected group
    '''''''''''''''''''''''''''
    Private Sub RenameGroupToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles RenameGroupToolStripButton.Click
        ' CommandBox is Sorted, so its order differs from Groups and the lookup is by name. With
        ' no item selected nothing is renamed. Only the first group with that name is renamed.
        If IsNothing(CommandBox.SelectedItem) Then Exit Sub
        For Each objWellGroup As WellGroup In Groups
            If objWellGroup.GroupName = CommandBox.SelectedItem.ToString() Then
                If InputText.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Wells hold a reference to the group object, so renaming it needs no change
                    ' to any well.
                    objWellGroup.GroupName = InputText.InputTextBox.Text
                End If
                Exit For
            End If
        Next

        ' Only CommandBox is rebuilt; the command table shows no group names.
        UpdateGroupList()
    End Sub

    '''''''''''''''''''''''''''
    ' SUBROUTINE : GroupColorToolStripButton_Click
    ' PURPOSE    : changes colour of selected group
    '''''''''''''''''''''''''''
    Private Sub GroupColorToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles GroupColorToolStripButton.Click
        ' Same lookup as the rename: by name, first match only, nothing done when no item is
        ' selected.
        If IsNothing(CommandBox.SelectedItem) Then Exit Sub
        For Each objWellGroup As WellGroup In Groups
            If objWellGroup.GroupName = CommandBox.SelectedItem.ToString() Then
                If ColorSelectionDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    objWellGroup.GroupColor = ColorSelectionDialog.Color

                    ' Repaints only this group's wells so they are redrawn with the new colour.
                    For Each objWell As Well In objWellGroup.SourceWells
                        objWell.Invalidate()
                    Next

                    For Each objWell As Well In objWellGroup.DestinationWells
                        objWell.Invalidate()
                    Next
                End If
                Exit For
            End If
        Next
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : SetGroupVolToolStripButton_Click
    ' PURPOSE    : Sets volume of selected groups
    ''''''''''''''''''''''''
    Private Sub SetGroupVolToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles SetGroupVolToolStripButton.Click
        Dim targetvol As Integer = 0

        If InputText.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' CInt rounds a .5 to the nearest even integer, e.g. "2.5" gives 2 and "3.5" gives 4.
            ' Text that is not a number is refused before any well changes.
            If Not IsNumeric(InputText.InputTextBox.Text) Then MsgBox("Volume must be a number!") : Exit Sub
            targetvol = CInt(InputText.InputTextBox.Text)
        Else
            Exit Sub
        End If

        ' Works on the checked items, not the highlighted one. Only source wells get the volume;
        ' e.g. 3 source wells set to 5 give each destination well of that group 15 after
        ' Update_DW_Volume.
        For tmpint As Integer = 0 To CommandBox.CheckedItems.Count - 1
            For Each objGroup As WellGroup In Groups
                If objGroup.GroupName = CommandBox.CheckedItems(tmpint) Then
                    For Each objWell As Well In objGroup.SourceWells
                        objWell.Volume = targetvol
                        objWell.Invalidate()
                    Next
                    Exit For
                End If
            Next
        Next

        Update_DW_Volume()
        UpdateCommandTable()
    End Sub

    Private Sub DelGroupToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles DelGroupToolStripButton.Click
        ' Each checked name removes the first group with that name after unlinking its wells and
        ' setting their volume to 0.
        For tmpint As Integer = CommandBox.CheckedItems.Count - 1 To 0 Step -1
            For Each objGroup As WellGroup In Groups
                If objGroup.GroupName = CommandBox.CheckedItems(tmpint) Then
                    For Each objWell As Well In objGroup.SourceWells
                        objWell.Group = Nothing
                        objWell.Volume = 0
                        objWell.Invalidate()
                    Next

                    For Each objWell As Well In objGroup.DestinationWells
                        objWell.Group = Nothing
                        objWell.Volume = 0
                        objWell.Invalidate()
                    Next

                    ' Remove is followed at once by Exit For, so the For Each over Groups does not
                    ' continue after the list has changed.
                    Groups.Remove(objGroup)
                    Exit For
                End If
            Next
        Next

        ' CommandBox is rebuilt only after every checked item has been read, so CheckedItems does
        ' not change during the loop.
        UpdateCommandTable()
        UpdateGroupList()
    End Sub

#End Region

#Region "Read/write routines"
    '''''''''''''''''''''''''
    ' FUNCTION  : FindNewColor
    ' PURPOSE   : return color
    ''''''''''''''''''''''''
    Private Function FindNewColor(ByVal ColorIndex As Integer)
        ' Maps indexes 0 to 17 to fixed colours. Any other index keeps the Red default. With no
        ' return type declared, the result is an Object that callers assign to a Color.
        Dim objColor As Color = Color.Red
        Select Case ColorIndex
            Case 0
                objColor = Color.Red
            Case 1
                objColor = Color.Green
            Case 2
                objColor = Color.Orange
            Case 3
                objColor = Color.Cyan
            Case 4
                objColor = Color.Coral
            Case 5
                objColor = Color.DarkOliveGreen
            Case 6
                objColor = Color.Tan
            Case 7
                objColor = Color.Lime
            Case 8
                objColor = Color.SkyBlue
            Case 9
                objColor = Color.Magenta
            Case 10
                objColor = Color.YellowGreen
            Case 11
                objColor = Color.Pink
            Case 12
                objColor = Color.LightBlue
            Case 13
                objColor = Color.Brown
            Case 14
                objColor = Color.SeaGreen
            Case 15
                objColor = Color.Salmon
            Case 16
                objColor = Color.Gray
            Case 17
                objColor = Color.Violet
        End Select
        Return objColor
    End Function

    '''''''''''''''''''''''''
    ' FUNCTION  : DetectColor
    ' PURPOSE   : Finds color from string data
    ''''''''''''''''''''''''
    Public Function DetectColor(ByVal Data As String)
        ' Parses text made by Color.ToString. A comma marks the ARGB form; anything else is
        ' treated as a colour name.
        Dim tmpColor As Color
        Dim tmpStr As String

        If Data.Contains(",") = True Then
            tmpColor = DecodeARGB(Data)
            Return tmpColor
        Else
            tmpStr = DecodeColor(Data)
            ' The bracketed text is looked up as a colour name, e.g. "Color [Red]" gives Red.
            tmpColor = Color.FromName(tmpStr)
            Return tmpColor
        End If
    End Function

    Private Function DecodeARGB(ByVal Data As String)
        Dim tmpColor As New Color
        ' Takes the text between '[' and ']', e.g. "A=255, R=10, G=20, B=30".
        Dim tmpColorStr As String = Data.Split("[")(1).Split("]")(0)
        Dim tmpA As Integer = tmpColorStr.Split(",")(0).Split("=")(1)
        ' Each comma-separated part is split at '='; e.g. " R=10" gives "10", which converts to
        ' the Integer 10.
        Dim tmpR As Integer = tmpColorStr.Split(",")(1).Split("=")(1)
        Dim tmpG As Integer = tmpColorStr.Split(",")(2).Split("=")(1)
        Dim tmpB As Integer = tmpColorStr.Split(",")(3).Split("=")(1)

        ' FromArgb throws for a component outside 0 to 255; OpenProject catches that and reports
        ' it.
        tmpColor = Color.FromArgb(tmpA, tmpR, tmpG, tmpB)

        Return tmpColor
    End Function

    Private Function DecodeColor(ByVal Data As String)
        Dim tmpString As String = ""

        ' "Color [Red]" gives "Red".
        tmpString = Data.Split("[")(1).Split("]")(0)

        Return tmpString
    End Function


#End Region

#Region "Global update functions"
    '''''''''''''''''''''''''
    ' SUBROUTINE : Update_SW
    ' PURPOSE    : Updates Source wells to their GROUP set colour
    '''''''''''''''''''''''''
    Public Sub Update_SW()
        ' Only grouped source wells are repainted; ungrouped wells keep their current drawing.
        If Not IsNothing(SourcePlate) Then
            For Each well As Well In SourcePlate.Wells
                If Not IsNothing(well.Group) Then
                    well.Invalidate()
                End If
            Next
        End If
    End Sub

    '''''''''''''''''''''''''''''''
    ' SUBROUTINE : Update_DW_Volume
    ' PURPOSE    : Updates the total volume in a Destination well from Source wells
    '''''''''''''''''''''''''''''''
    Public Sub Update_DW_Volume()
        ' Every grouped destination well gets the total of its group's source volumes; e.g. source
        ' volumes 10, 20 and 5 give 35 in each destination well of that group. Ungrouped
        ' destination wells keep their volume.
        If Not IsNothing(DestinationPlate) Then
            For Each well As Well In DestinationPlate.Wells
                If Not IsNothing(well.Group) Then
                    ' Reset before summing, so calling this routine more than once does not add
                    ' the totals up.
                    well.Volume = 0

                    For Each swell As Well In well.Group.SourceWells
                        well.Volume += swell.Volume
                    Next

                    well.Invalidate()
                End If
            Next
        End If
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : UpdateGroupList
    ' PURPOSE    : shows group names in list box
    '''''''''''''''''''''''''
    Public Sub UpdateGroupList()
        ' Adds one item per group in Groups order; two groups with the same name show as two equal
        ' items.
        CommandBox.Items.Clear()
        For Each objGroup As WellGroup In Groups
            CommandBox.Items.Add(objGroup.GroupName)
        Next
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : ClearEmptyGroups
    ' PURPOSE    : removes groups with no source wells
    '''''''''''''''''''''''''
    Public Sub ClearEmptyGroups()
        ' Walks backwards so that RemoveAt does not shift a group that has not been checked yet
        ' into the index just checked.
        For groupindex As Integer = Groups.Count - 1 To 0 Step -1
            If Groups(groupindex).SourceWells.Count = 0 Then
                ' A removed group's destination wells are unlinked, so Update_DW_Volume and
                ' SelectWellsFromCommandBox no longer reach it through them.
                For Each objWell As Well In Groups(groupindex).DestinationWells
                    objWell.Group = Nothing
                    objWell.Invalidate()
                Next

                Groups.RemoveAt(groupindex)
            End If
        Next
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : UpdateCommandTable
    ' PURPOSE    : updates the command table at the bottom with values for transfer protocols
    ''''''''''''''''''''''''
    Public Sub UpdateCommandTable()
        ' There is one row for each pair of a grouped source well and a destination well of its
        ' group. A group with 3 source and 2 destination wells gives 6 rows, each carrying its
        ' source well's volume. Without a source plate the table stays empty; DestinationPlate is
        ' read only when a group has destination wells.
        CommandDataGridView.Rows.Clear()

        ' Set by any grouped source well with volume 0, even one whose group has no destination
        ' wells.
        Dim ZeroVol As Boolean = False
        If Not IsNothing(SourcePlate) Then
            For Each objSWWell As Well In SourcePlate.Wells
                If Not IsNothing(objSWWell.Group) Then
                    If objSWWell.Volume = 0 Then
                        ZeroVol = True
                    End If
                    If objSWWell.Group.DestinationWells.Count > 0 Then
                        For Each objDWWell As Well In objSWWell.Group.DestinationWells
                            ' Column order here is the order ExportWorklist reads through Cells(0)
                            ' to Cells(5).
                            CommandDataGridView.Rows.Add(objSWWell.SampleID, SourcePlate.PlateName, objSWWell.Position, DestinationPlate.PlateName, objDWWell.Position, objSWWell.Volume)
                        Next
                    End If
                End If
            Next
        End If

        ' The warning is cleared or set on every rebuild, so it reflects only the current wells.
        If ZeroVol = True Then
            ReportTextBox.Text = "WARNING! Zero volume transfers are present in commands!"
        Else
            ReportTextBox.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Validated runs when focus leaves the box, and the Enter handler below commits at once; both
    ''' rebuild the table because each row shows plate names.
    ''' </summary>
    Private Sub SourcePlateNameTextBox_Validated(sender As Object, e As System.EventArgs) Handles SourcePlateNameTextBox.Validated
        If Not IsNothing(SourcePlate) Then
            SourcePlate.PlateName = SourcePlateNameTextBox.Text
            UpdateCommandTable()
        End If
    End Sub

    ''' <summary>
    ''' Same as the source name handler, for the destination plate.
    ''' </summary>
    Private Sub DestinationPlateNameTextBox_Validated(sender As Object, e As System.EventArgs) Handles DestinationPlateNameTextBox.Validated
        If Not IsNothing(DestinationPlate) Then
            DestinationPlate.PlateName = DestinationPlateNameTextBox.Text
            UpdateCommandTable()
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the name without waiting for focus to leave the box.
    ''' </summary>
    Private Sub SourcePlateNameTextBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SourcePlateNameTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not IsNothing(SourcePlate) Then
                SourcePlate.PlateName = SourcePlateNameTextBox.Text
                UpdateCommandTable()
            End If
        End If
    End Sub

    Private Sub DestinationPlateNameTextBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DestinationPlateNameTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not IsNothing(DestinationPlate) Then
                DestinationPlate.PlateName = DestinationPlateNameTextBox.Text
                UpdateCommandTable()
            End If
        End If
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : VTextBox_KeyDown
    ' PURPOSE    : changes wells
    ''''''''''''''''''''''''
    Private Sub VTextBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles VTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not IsNothing(SourcePlate) Then
                ' Applies to selected source wells only; text that is not a number is refused.
                For Each well As Well In SourcePlate.Wells
                    If well.Selected = True Then
                        ' The check runs at the first selected well, before any well changes; with
                        ' no wells selected, nothing is checked and only the refreshes run.
                        If Not IsNumeric(VTextBox.Text) Then MsgBox("Volume must be a number!") : Exit Sub
                        ' CInt rounds a .5 to the nearest even integer, e.g. "3.5" gives 4.
                        well.Volume = CInt(VTextBox.Text)
                        well.Invalidate()
                    End If
                Next

                ' The table reads source volumes, then Update_DW_Volume recomputes destination
                ' totals from the same values.
                UpdateCommandTable()
                Update_DW_Volume()
            End If
        End If
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : VTextBox_Validated
    ' PURPOSE    : changes volume of wells
    ''''''''''''''''''''''''
    Private Sub VTextBox_Validated(sender As Object, e As System.EventArgs) Handles VTextBox.Validated
        ' Same steps as the Enter handler, run when focus leaves the box.
        If Not IsNothing(SourcePlate) Then
            For Each objWell As Well In SourcePlate.Wells
                If objWell.Selected = True Then
                    If Not IsNumeric(VTextBox.Text) Then MsgBox("Volume must be a number!") : Exit Sub
                    objWell.Volume = CInt(VTextBox.Text)
                    objWell.Invalidate()
                End If
            Next

            UpdateCommandTable()
            Update_DW_Volume()
        End If
    End Sub

    ''' <summary>
    ''' Only repaints the wells on both plates; the combo box's value is not read here.
    ''' </summary>
    Private Sub SourceToolStripComboBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles SourceToolStripComboBox.SelectedIndexChanged
        If Not IsNothing(SourcePlate) Then
            For Each objWell As Well In SourcePlate.Wells
                objWell.Invalidate()
            Next
        End If

        If Not IsNothing(DestinationPlate) Then
            For Each objWell As Well In DestinationPlate.Wells
                objWell.Invalidate()
            Next
        End If
    End Sub

    '''''''''''''''''''''''''
    ' SUBROUTINE : IDTextBox_Validated
    ' PURPOSE    : edit ID
    ''''''''''''''''''''''''
    Private Sub IDTextBox_Validated(sender As Object, e As System.EventArgs) Handles IDTextBox.Validated
        ' Every selected source well gets the same sample ID; destination wells are not changed.
        If Not IsNothing(SourcePlate) Then
            For Each objWell As Well In SourcePlate.Wells
                If objWell.Selected = True Then
                    objWell.SampleID = IDTextBox.Text
                    objWell.Invalidate()
                End If
            Next

            ' Rebuilt because each row starts with its source well's sample ID.
            UpdateCommandTable()
        End If
    End Sub

    Private Sub IDTextBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles IDTextBox.KeyDown
        ' Enter applies the ID without waiting for focus to leave the box.
        If e.KeyCode = Keys.Enter Then
            If Not IsNothing(SourcePlate) Then
                For Each objWell As Well In SourcePlate.Wells
                    If objWell.Selected = True Then
                        objWell.SampleID = IDTextBox.Text
                        objWell.Invalidate()
                    End If
                Next

                UpdateCommandTable()
            End If
        End If
    End Sub

#End Region

End Class
