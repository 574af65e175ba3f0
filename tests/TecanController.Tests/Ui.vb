Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports TecanController

' The forms' default instances are per thread and shared by the handlers, so tests run one at a
' time, each on a thread of its own that starts with a fresh main window.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a person would: its menus and buttons, the wells' mouse and key events,
''' and the dialogs it opens, answered from a timer started before the click that opens them.
''' </summary>
Module Ui
    ''' <summary>
    ''' Runs a test on its own STA thread and fails it when a dialog left open keeps it running
    ''' past the timeout.
    ''' </summary>
    Sub Run(ByVal body As Action, Optional ByVal seconds As Integer = 60)
        Dim failure As Exception = Nothing
        Dim worker As New Thread(Sub()
                                     Try
                                         body()
                                     Catch ex As Exception
                                         failure = ex
                                     Finally
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             f.Dispose()
                                         Next
                                         ' The wells' fonts are freed while the thread that made them
                                         ' lives: under Mono, freeing them later can crash the process.
                                         With Global.TecanController.My.MyProject.Forms
                                             .Master = Nothing : .NewGroup = Nothing : .InputText = Nothing
                                         End With
                                         GC.Collect()
                                         GC.WaitForPendingFinalizers()
                                     End Try
                                 End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.IsBackground = True
        worker.Start()
        If Not worker.Join(seconds * 1000) Then Throw New TimeoutException("A dialog was left open.")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>The main window of this test's thread, shown so that its Load handler runs.</summary>
    Function ShowMaster() As Master
        Dim form As Master = Global.TecanController.My.MyProject.Forms.Master
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>The main window with a 96-well source and a 96-well destination plate.</summary>
    Function ShowPlates() As Master
        Dim form As Master = ShowMaster()
        form.New96wellSource.PerformClick()
        form.New96wellTarget.PerformClick()
        Return form
    End Function

    Function Well(ByVal plate As Plate, ByVal name As String) As Well
        Return plate.Wells.First(Function(w) w.AlphaNumericPostion = name)
    End Function

    ''' <summary>The names of the selected wells, plate by plate.</summary>
    Function Selected(ByVal ParamArray plates() As Plate) As String()
        Return plates.SelectMany(Function(p) p.Wells).Where(Function(w) w.Selected).Select(Function(w) w.AlphaNumericPostion).ToArray()
    End Function

    ''' <summary>Answers the next open form that fits.</summary>
    Sub Answer(ByVal fits As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim found As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso fits(f))
                                   If found IsNot Nothing Then
                                       timer.Dispose()
                                       act(found)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Types the path into the next file dialog and presses its Save or Open button.</summary>
    Sub AnswerFile(ByVal path As String)
        Answer(Function(f) f.AcceptButton IsNot Nothing AndAlso f.Controls.OfType(Of ComboBox).Any(),
               Sub(f)
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   f.AcceptButton.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Notes the text of the next message box and presses the button given.</summary>
    Sub AnswerMessage(ByVal seen As List(Of String), Optional ByVal button As String = "OK")
        Answer(Function(f) f.GetType().Name = "MessageBoxForm",
               Sub(f)
                   seen.Add(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
                   f.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
               End Sub)
    End Sub

    Sub AnswerColor(ByVal color As Color)
        Answer(Function(f) f.Text = "Color",
               Sub(f)
                   Global.TecanController.My.MyProject.Forms.Master.ColorSelectionDialog.Color = color
                   f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
               End Sub)
    End Sub

    Sub AnswerInput(ByVal text As String, Optional ByVal confirm As Boolean = True)
        Answer(Function(f) TypeOf f Is InputText,
               Sub(f)
                   Dim dialog As InputText = f
                   dialog.InputTextBox.Text = text
                   If confirm Then dialog.OKButton.PerformClick() Else dialog.AbortButton.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Fills NewGroup with a name and volume, picks the colour through its Color button
    ''' when one is given, and presses OK.</summary>
    Sub AnswerNewGroup(ByVal name As String, ByVal volume As Integer, Optional ByVal color As Color = Nothing)
        Answer(Function(f) TypeOf f Is NewGroup,
               Sub(f)
                   Dim dialog As NewGroup = f
                   dialog.NameTextBox.Text = name
                   dialog.VolumeTextBox.Text = volume
                   If Not color.IsEmpty Then
                       AnswerColor(color)
                       dialog.ColButton.PerformClick()
                   End If
                   dialog.OKButton.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Raises one of a control's or component's protected On... events.</summary>
    Sub Raise(ByVal target As Object, ByVal name As String, ByVal args As EventArgs)
        Dim method As MethodInfo = target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic)
        method.Invoke(target, New Object() {args})
    End Sub

    Sub Key(ByVal target As Control, ByVal name As String, ByVal keyData As Keys)
        Raise(target, name, New KeyEventArgs(keyData))
    End Sub

    ''' <summary>
    ''' Presses the button on one well and lets it go over another. The toolkit reports the release
    ''' to the well that was pressed, in that well's coordinates.
    ''' </summary>
    Sub Drag(ByVal fromWell As Well, ByVal toWell As Well, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Dim x As Integer = toWell.Left - fromWell.Left + toWell.Width \ 2
        Dim y As Integer = toWell.Top - fromWell.Top + toWell.Height \ 2
        Raise(fromWell, "OnMouseDown", New MouseEventArgs(button, 1, fromWell.Width \ 2, fromWell.Height \ 2, 0))
        Raise(fromWell, "OnMouseUp", New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    ''' <summary>A click: press and release on the same well, then its MouseClick.</summary>
    Sub Click(ByVal target As Well, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Drag(target, target, button)
        Raise(target, "OnMouseClick", New MouseEventArgs(button, 1, target.Width \ 2, target.Height \ 2, 0))
    End Sub

    ''' <summary>Clicks the first well and Ctrl-clicks the others.</summary>
    Sub SelectWells(ByVal ParamArray wells() As Well)
        Click(wells(0))
        Key(wells(0), "OnKeyDown", Keys.ControlKey Or Keys.Control)
        For Each w As Well In wells.Skip(1)
            Click(w)
        Next
        Key(wells(0), "OnKeyUp", Keys.ControlKey)
    End Sub

    ''' <summary>Creates a command from the given source and destination wells through the toolbar's
    ''' "Create new command" and NewGroup.</summary>
    Function MakeCommand(ByVal form As Master, ByVal name As String, ByVal volume As Integer, ByVal sources() As String, ByVal destinations() As String, Optional ByVal color As Color = Nothing) As WellGroup
        SelectWells(sources.Select(Function(n) Well(form.SourcePlate, n)).ToArray())
        If destinations.Length > 0 Then SelectWells(destinations.Select(Function(n) Well(form.DestinationPlate, n)).ToArray())
        AnswerNewGroup(name, volume, color)
        form.SetTargetWellsToolStripButton.PerformClick()
        Return form.Groups.Last()
    End Function

    Function TempFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
    End Function

    Function Rows(ByVal form As Master) As List(Of String)
        Return form.CommandDataGridView.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToList()
    End Function
End Module
