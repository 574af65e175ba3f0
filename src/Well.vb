' Each instance is one well of a plate, drawn as a control that holds its position, row and column
' indices, volume, numeric value, sample ID and transfer group, and lets the user edit these by
' mouse, keyboard and context menu. Paint draws the group colour, the highlight and selection
' marks, and text chosen by Master.SourceToolStripComboBox. Mouse down stores a start point on the
' parent plate, mouse up stores an end point, and DrawFrameSelection toggles the block of wells
' between them. Key handlers share Ctrl and Shift state through Master.WellControlKey and
' Master.WellShiftKey, so Ctrl keeps earlier selections and Shift selects whole groups on both
' plates. Menu handlers change the group or volume of the selected wells, then call
' ClearEmptyGroups, Update_DW_Volume, UpdateGroupList and UpdateCommandTable on Master in that
' order.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class Well

    Private intPosition As Int32 = 0            'internal one-based position number
    Private intVerticalIndex As Int32 = 0       'one-based row index on the plate
    Private intHorizontalIndex As Int32 = 0     'one-based column index on the plate
    Private intVolume As Int32 = 0              'volume stored in well
    Private sglValue As Single = 0              'dilution factor or other value
    Private strSampleID As String = "Unknown"   'Holds a sample ID (brought from Spotfire analysis)
    Private MyGroup As WellGroup = Nothing      'transfer group connected to the well
    Private strAlphaNumericPostion As String = "Unk"    'Well name
    Private objMyPlate As Plate                 'Plate information
    Private bSelLock As Boolean = False
    Private bGroupSelection As Boolean = False
    ''' <summary>
    ''' Read by Paint to choose between the selection ring and the plain border, and by the menu and
    ''' transfer code to find which wells an action applies to.
    ''' </summary>
    Private bSelected As Boolean = False
    Private bHighlighted As Boolean = False

    ''' <summary>
    ''' Pens and fonts are made once per well and reused on every paint. The size 8 fonts are used
    ''' for 96-well plates and the size 6 fonts for every other plate type.
    ''' </summary>
    Private BorderPen As New System.Drawing.Pen(Color.Black, 2)
    Private SelectionPen As New System.Drawing.Pen(Color.Blue, 4)
    Private SelectionColor As Color = Color.White
    Private LabelFont96 As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    Private VolFont96 As New Font("Microsoft Sans Serif", 8, FontStyle.Italic)
    Private LabelFont384 As New Font("Microsoft Sans Serif", 6, FontStyle.Bold)
    Private VolFont384 As New Font("Microsoft Sans Serif", 6, FontStyle.Italic)
    Private IDFont96 As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
    Private IDFont384 As New Font("Microsoft Sans Serif", 6, FontStyle.Regular)

    Public Property SampleID As String
        Get
            Return strSampleID
        End Get
        Set(value As String)
            strSampleID = value
        End Set
    End Property

    Public Property Group As WellGroup
        Get
            Return MyGroup
        End Get
        Set(value As WellGroup)
            MyGroup = value
        End Set
    End Property

    'Parent Plate
    Public Property MyPlate As Plate
        Get
            Return objMyPlate
        End Get
        Set(value As Plate)
            objMyPlate = value
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return bSelected
        End Get
        Set(value As Boolean)
            bSelected = value
        End Set
    End Property

    Public Property Highlighted As Boolean
        Get
            Return bHighlighted
        End Get
        Set(value As Boolean)
            bHighlighted = value
        End Set
    End Property

    'Position 
    Public Property Position As Int32
        Get
            Return intPosition
        End Get
        Set(value As Int32)
            intPosition = value
        End Set
    End Property

    'Vertical Index 
    Public Property VerticalIndex As Int32
        Get
            Return intVerticalIndex
        End Get
        Set(value As Int32)
            intVerticalIndex = value
        End Set
    End Property

    'Horizontal Index 
    Public Property HorizontalIndex As Int32
        Get
            Return intHorizontalIndex
        End Get
        Set(value As Int32)
            intHorizontalIndex = value
        End Set
    End Property

    'Hold volume information for the well in multiwell transfers
    Public Property Volume As Int32
        Get
            Return intVolume
        End Get
        Set(value As Int32)
            intVolume = value
        End Set
    End Property

    'Holds a numeric value for the well (dilution factor for example)
    Public Property MyValue As Single
        Get
            Return sglValue
        End Get
        Set(value As Single)
            sglValue = value
        End Set
    End Property

    'Alpha numerical position of the well
    Public Property AlphaNumericPostion As String
        Get
            Return strAlphaNumericPostion
        End Get
        Set(value As String)
            strAlphaNumericPostion = value
        End Set
    End Property

    ''' <summary>
    ''' Volume, value and group are not parameters, so they stay 0, 0 and Nothing until set later.
    ''' The parent plate is needed because painting, mouse handling and the menus all read it
    ''' without a null check.
    ''' </summary>
    Public Sub New(ByVal ParentPlate As Plate, ByVal Pos As Integer, ByVal ANPos As String, ByVal Vindex As Integer, ByVal Hindex As Integer, ByVal SampleID As String)
        MyBase.new()
        InitializeComponent()
        objMyPlate = ParentPlate
        intPosition = Pos
        strAlphaNumericPostion = ANPos
        intHorizontalIndex = Hindex
        intVerticalIndex = Vindex
        strSampleID = SampleID
    End Sub

    ''' <summary>
    ''' Copies this well's state into seven text boxes. When the well has no group, the group box
    ''' shows "Not assigned".
    ''' </summary>
    Private Sub DisplayData(ByVal WellTextBox As TextBox, ByVal PositionTextBox As TextBox, ByVal VolumeTextBox As TextBox, _
                                  ByVal ValueTextBox As TextBox, ByVal GroupTextBox As TextBox, _
                                  ByVal PlateNameTextBox As TextBox, ByVal SampleIDTextBox As TextBox)
        WellTextBox.Text = strAlphaNumericPostion
        PositionTextBox.Text = CStr(intPosition)
        VolumeTextBox.Text = CStr(intVolume)
        ValueTextBox.Text = CStr(sglValue)
        SampleIDTextBox.Text = strSampleID
        If IsNothing(MyGroup) Then
            GroupTextBox.Text = "Not assigned"
        Else
            GroupTextBox.Text = MyGroup.GroupName
        End If
        PlateNameTextBox.Text = objMyPlate.PlateName
    End Sub

    'Find group name in the group list box and selects it
    Private Sub SelectCommandFromList(ByVal GroupBox As CheckedListBox)
        ' The list is cleared only when the well has a group, so clicking an ungrouped well leaves
        ' the earlier list selection as it was. Every item whose text equals the group name is
        ' selected.
        If Not (IsNothing(MyGroup)) Then
            GroupBox.ClearSelected()
            For i As Integer = 0 To GroupBox.Items.Count - 1
                If (GroupBox.Items(i) = MyGroup.GroupName) Then
                    GroupBox.SetSelected(i, True)
                End If
            Next
        End If
    End Sub

    Private Sub Well_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' Clearing first means each paint redraws the whole well from its current state, with no
        ' trace of the previous frame.
        e.Graphics.Clear(Color.WhiteSmoke)

        ' A highlighted well with a group shows a diagonal line in the group colour from top-left
        ' to bottom-right instead of the gradient fill. A highlighted well without a group gets no
        ' fill.
        If (bHighlighted = True) Then
            If Not (IsNothing(MyGroup)) Then
                Using HighlightPen As New System.Drawing.Pen(MyGroup.GroupColor, 2)
                    e.Graphics.DrawLine(HighlightPen, New Point(0, 0), New Point(Width, Height))
                End Using
            End If
        Else
            If Not (IsNothing(MyGroup)) Then
                ' The gradient runs from white at the top-left corner to the group colour at the
                ' bottom-right corner of the control.
                Dim LinBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(Width, Height), Color.White, MyGroup.GroupColor)
                e.Graphics.FillEllipse(LinBrush, 0, 0, Width, Height)
                LinBrush.Dispose()
            End If
        End If

        If (bSelected = True) Then
            If Not (IsNothing(MyGroup)) Then
                ' Each RGB channel is inverted and alpha is kept, so a red group colour (255,0,0)
                ' gives a cyan ring (0,255,255) that stands out against the fill.
                Dim RingColor As Color = Color.FromArgb(MyGroup.GroupColor.A, 255 - MyGroup.GroupColor.R, 255 - MyGroup.GroupColor.G, 255 - MyGroup.GroupColor.B)
                Using RingPen As New Drawing.Pen(RingColor, 4)
                    e.Graphics.DrawEllipse(RingPen, 0, 0, Width, Height)
                End Using
            Else
                ' A selected well without a group uses the 4 px blue pen. An unselected well
                ' always gets the 2 px black border.
                e.Graphics.DrawEllipse(SelectionPen, 0, 0, Width, Height)
            End If
        Else
            e.Graphics.DrawEllipse(BorderPen, 0, 0, Width, Height)
        End If

        Dim LabelFont As Font = LabelFont384
        Dim VolFont As Font = VolFont384
        Dim IDFont As Font = IDFont384
        ' Only plate type 96 switches to the 8 pt fonts. A 384 plate and any other type use the 6
        ' pt fonts.
        If objMyPlate.PlateType = 96 Then
            LabelFont = LabelFont96
            VolFont = VolFont96
            IDFont = IDFont96
        End If

        Dim IDstr0 As String
        Dim IDstr1 As String
        Dim LabelTextSize As SizeF
        Dim VolTextSize As SizeF
        Dim IDTextSize As SizeF


        ' Any combo text other than the two listed cases draws no text, leaving only the ellipse.
        Select Case Master.SourceToolStripComboBox.Text
            Case "Index/Volume"

                ' Text is centred horizontally, for example Width 50 and text width 10 give x = 25
                ' - 5 = 20. The position is set near the upper third and the volume near 65% of
                ' the height.
                LabelTextSize = e.Graphics.MeasureString(CStr(intPosition), LabelFont)
                e.Graphics.DrawString(CStr(intPosition), LabelFont, Brushes.Black, Me.Width / 2 - LabelTextSize.Width / 2, Me.Height / 3 - LabelTextSize.Height / 3)

                VolTextSize = e.Graphics.MeasureString(CStr(intVolume), VolFont)
                e.Graphics.DrawString(CStr(intVolume), VolFont, Brushes.Black, Me.Width / 2 - VolTextSize.Width / 2, Me.Height * 0.65 - VolTextSize.Height / 3)

            Case "Sample name"
                ' A sample ID longer than five characters is split, for example "ABCDEFGH" into
                ' "ABCDE" above and "FGH" below. Both lines use the x offset taken from the first
                ' part, measured with the label font.
                If (strSampleID.Length > 5) Then
                    IDstr0 = strSampleID.Substring(0, 5)
                    IDTextSize = e.Graphics.MeasureString(IDstr0, LabelFont)
                    e.Graphics.DrawString(IDstr0, IDFont, Brushes.Black, Me.Width / 2 - IDTextSize.Width / 2, Me.Height / 3 - IDTextSize.Height / 3)

                    IDstr1 = strSampleID.Substring(5)
                    e.Graphics.DrawString(IDstr1, IDFont, Brushes.Black, Me.Width / 2 - IDTextSize.Width / 2, Me.Height * 0.65 - IDTextSize.Height / 3)
                Else
                    IDTextSize = e.Graphics.MeasureString(strSampleID, LabelFont)
                    e.Graphics.DrawString(strSampleID, IDFont, Brushes.Black, Me.Width / 2 - IDTextSize.Width / 2, Me.Height / 3 - IDTextSize.Height / 3)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' A click pushes this well's data into Master's text boxes and selects its group in
    ''' Master.CommandBox.
    ''' </summary>
    Private Sub Well_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
        DisplayData(Master.WTextBox, Master.PTextBox, _
                    Master.VTextBox, Master.ValTextBox, _
                    Master.GTextBox, Master.DTextBox, _
                    Master.IDTextBox)

        SelectCommandFromList(Master.CommandBox)
    End Sub

    'Used to track well movement in relation to the first selected well
    Private Sub Well_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Turns the click point into plate-wide coordinates by adding the column and row offset
        ' times the pitch. The pitch is 50 for 96 plates, 25 for 384 plates and 1 for anything
        ' else. Example: a 96 plate, column 3, e.X = 10 gives (3-1)*50+10 = 110.
        If (e.Button = MouseButtons.Left) Then

            Dim Pitch As Integer = 1
            If (objMyPlate.PlateType = 96) Then Pitch = 50
            If (objMyPlate.PlateType = 384) Then Pitch = 25
            objMyPlate.MouseDown_X = (intHorizontalIndex - 1) * Pitch + e.X
            objMyPlate.MouseDown_Y = (intVerticalIndex - 1) * Pitch + e.Y
        End If
    End Sub

    Private Sub Well_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If (e.Button = MouseButtons.Left) Then
            ' Without Ctrl, every well on this plate is deselected before the frame toggle, so the
            ' drag replaces the selection. With Ctrl, the frame toggles on top of the existing
            ' selection.
            If (Master.WellControlKey = False) Then
                For Each w As Well In objMyPlate.Wells
                    w.Selected = False
                Next
            End If

            ' The end point is offset by this well's own Width and Height, not by the pitch used
            ' on mouse down.
            objMyPlate.MouseMove_X = (intHorizontalIndex - 1) * Width + e.X
            objMyPlate.MouseMove_Y = (intVerticalIndex - 1) * Height + e.Y

            DrawFrameSelection()
        Else
            ' For other buttons, such as the right click that opens the menu, an unselected well
            ' becomes selected, clearing the others unless Ctrl is held. An already selected well
            ' keeps the whole selection, so the menu acts on all of it.
            If (bSelected = False) Then
                If (Master.WellControlKey = False) Then
                    For Each w As Well In objMyPlate.Wells
                        w.Selected = False
                    Next
                End If

                bSelected = True
            End If
        End If

        ' With Shift on a grouped well, both plates are repainted because group selection spans
        ' both. Shift on an ungrouped well repaints nothing. A command can exist before any
        ' destination plate.
        If (Master.WellShiftKey = True) Then
            If Not (IsNothing(MyGroup)) Then
                SelectAllWellsFromTheSameGroup(MyGroup.GroupName)
                For Each w As Well In Master.SourcePlate.Wells
                    w.Invalidate()
                Next
                If Not (IsNothing(Master.DestinationPlate)) Then
                    For Each w As Well In Master.DestinationPlate.Wells
                        w.Invalidate()
                    Next
                End If
            End If
        Else
            ' Without Shift, only this plate's wells are repainted, which is enough because only
            ' this plate's selection changed.
            For Each w As Well In objMyPlate.Wells
                w.Invalidate()
            Next
        End If

    End Sub

    ''' <summary>
    ''' The two stored points are turned into a top-left and a bottom-right corner. Each corner is
    ''' matched to the well whose bounds, shifted 25 px up and left, strictly contain it. A corner
    ''' that falls in no well keeps indices 0. If that is the bottom-right corner, no one-based well
    ''' falls in the range and nothing toggles.
    ''' </summary>
    Private Sub DrawFrameSelection()
        Dim R1X As Integer = Math.Min(objMyPlate.MouseDown_X, objMyPlate.MouseMove_X)
        Dim R2H, R1H, R1V, R2V As Integer
        Dim R2X As Integer = Math.Max(objMyPlate.MouseDown_X, objMyPlate.MouseMove_X)
        Dim R1Y As Integer = Math.Min(objMyPlate.MouseDown_Y, objMyPlate.MouseMove_Y)
        Dim R2Y As Integer = Math.Max(objMyPlate.MouseDown_Y, objMyPlate.MouseMove_Y)

        R1H = 0
        R2H = 0
        R1V = 0
        R2V = 0

        For Each w As Well In objMyPlate.Wells
            If (R1X > w.Location.X - 25) And (R1X < w.Location.X - 25 + w.Size.Width) And (R1Y > w.Location.Y - 25) And (R1Y < w.Location.Y - 25 + w.Size.Height) Then
                R1H = w.HorizontalIndex
                R1V = w.VerticalIndex
            End If

            If (R2X > w.Location.X - 25) And (R2X < w.Location.X - 25 + w.Size.Width) And (R2Y > w.Location.Y - 25) And (R2Y < w.Location.Y - 25 + w.Size.Height) Then
                R2H = w.HorizontalIndex
                R2V = w.VerticalIndex
            End If
        Next

        For Each w As Well In objMyPlate.Wells
            ' Wells are toggled, not set, so with Ctrl held a frame over selected wells deselects
            ' them. A frame from column 2 row 1 to column 4 row 3 toggles 3 × 3 = 9 wells.
            If (w.HorizontalIndex >= R1H) And (w.HorizontalIndex <= R2H) And (w.VerticalIndex >= R1V) And (w.VerticalIndex <= R2V) Then w.Selected = Not w.Selected
        Next
    End Sub

    're-select all wells with the same group using full table
    Private Sub SelectAllWellsFromTheSameGroup(ByVal TargetGroupName As String)
        ' Both plates are cleared first, then every well whose group has the same name is
        ' selected. Matching is by name, and the destination plate is optional.
        For Each w As Well In Master.SourcePlate.Wells
            w.Selected = False
        Next
        If Not (IsNothing(Master.DestinationPlate)) Then
            For Each w As Well In Master.DestinationPlate.Wells
                w.Selected = False
            Next
        End If

        For Each w As Well In Master.SourcePlate.Wells
            If Not (IsNothing(w.Group)) Then
                If (w.Group.GroupName = TargetGroupName) Then
                    w.Selected = True
                End If
            End If
        Next
        If Not (IsNothing(Master.DestinationPlate)) Then
            For Each w As Well In Master.DestinationPlate.Wells
                If Not (IsNothing(w.Group)) Then
                    If (w.Group.GroupName = TargetGroupName) Then
                        w.Selected = True
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub Well_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' The flags are stored on Master so the mouse handlers of every well see them, not just
        ' the well that has focus. Ctrl is checked before Shift.
        If e.KeyCode = Keys.ControlKey Then
            bSelLock = True
            Master.WellControlKey = bSelLock
        Else
            If (e.KeyCode = Keys.ShiftKey) Then
                bGroupSelection = True
                Master.WellShiftKey = True
            End If
        End If
    End Sub

    Private Sub Well_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        ' Releasing any key clears both flags. For example, releasing an arrow key while still
        ' holding Ctrl ends Ctrl mode.
        bGroupSelection = False
        bSelLock = False
        Master.WellShiftKey = False
        Master.WellControlKey = False
    End Sub

    Private Sub DeleteFromGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFromGroup.Click
        ' Each selected well on this plate is removed from the group's destination or source list,
        ' depending on the plate's role. Selected wells without a group also get volume 0. The
        ' Master refresh calls run once, after every well has changed.
        For Each w As Well In objMyPlate.Wells
            If (w.Selected = True) Then
                If Not (IsNothing(w.Group)) Then
                    If (objMyPlate.IsDestination) Then
                        w.Group.DestinationWells.Remove(w)
                    Else
                        w.Group.SourceWells.Remove(w)
                    End If
                End If
                w.Volume = 0
                w.Group = Nothing
                w.Invalidate()
            End If
        Next
        Master.ClearEmptyGroups()
        Master.Update_DW_Volume()
        Master.UpdateGroupList()
        Master.UpdateCommandTable()
    End Sub

    Private Sub AssignToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssignToolStripMenuItem.Click
        ' Selections on the other plate, if there is one, are cleared and repainted before the
        ' dialog opens. This plate's selection is kept.
        If (objMyPlate.IsDestination) Then
            If Not (IsNothing(Master.SourcePlate)) Then
                For Each w As Well In Master.SourcePlate.Wells
                    w.Selected = False
                    w.Invalidate()
                Next
            End If
        Else
            If Not (IsNothing(Master.DestinationPlate)) Then
                For Each w As Well In Master.DestinationPlate.Wells
                    w.Selected = False
                    w.Invalidate()
                Next
            End If
        End If

        ' The name box is emptied and Mode is set to 2 before the modal dialog opens. ShowDialog
        ' blocks until the dialog closes.
        NewGroup.NameTextBox.Text = ""
        NewGroup.Mode = 2
        NewGroup.ShowDialog()
    End Sub

    Private Sub ChangeVolumeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeVolumeToolStripMenuItem.Click
        ' Text that is not a number is refused; CInt rounds halves to even, e.g. "2.5" becomes 2.
        If InputText.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If Not IsNumeric(InputText.InputTextBox.Text) Then MsgBox("Volume must be a number!") : Exit Sub
            ' The same volume goes to every selected well on this plate only. Wells on the other
            ' plate are not touched.
            For Each w As Well In objMyPlate.Wells
                If (w.Selected = True) Then
                    w.Volume = CInt(InputText.InputTextBox.Text)
                    w.Invalidate()
                End If
            Next
            Master.ClearEmptyGroups()
            Master.Update_DW_Volume()
            Master.UpdateGroupList()
            Master.UpdateCommandTable()
        End If
    End Sub

    Private Sub WellContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WellContextMenuStrip.Opening
        ' On a destination plate, Change volume is hidden and Transfer here appears only if at
        ' least one source well is selected. On a source plate, Change volume is shown and
        ' Transfer here never is.
        If (objMyPlate.IsDestination) Then
            ChangeVolumeToolStripMenuItem.Visible = False
            Dim IsVisible As Boolean = False
            If Not (IsNothing(Master.SourcePlate)) Then
                For Each w As Well In Master.SourcePlate.Wells
                    If (w.Selected = True) Then
                        IsVisible = True
                        Exit For
                    End If
                Next
            End If
            TransferHereToolStripMenuItem.Visible = IsVisible
        Else
            ChangeVolumeToolStripMenuItem.Visible = True
            TransferHereToolStripMenuItem.Visible = False
        End If

    End Sub

    Private Sub HighlightToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighlightToolStripMenuItem.Click
        ' Toggling repaints only this well, since highlighting affects nothing else.
        bHighlighted = Not (bHighlighted)
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' The first group in Master.Groups with a matching name is used. Only this well moves, leaving
    ''' its old group's destination list and joining the new one. The refresh calls run even when no
    ''' group is found.
    ''' </summary>
    Private Sub TransferHere(ByVal GroupName As String)
        Dim CurrentGroup As WellGroup = Nothing
        For Each g As WellGroup In Master.Groups
            If (g.GroupName = GroupName) Then
                CurrentGroup = g
                Exit For
            End If
        Next

        If Not (IsNothing(CurrentGroup)) Then
            If Not (IsNothing(MyGroup)) Then MyGroup.DestinationWells.Remove(Me)
            CurrentGroup.DestinationWells.Add(Me)
            MyGroup = CurrentGroup
            Me.Invalidate()
        End If

        Master.ClearEmptyGroups()
        Master.Update_DW_Volume()
        Master.UpdateGroupList()
        Master.UpdateCommandTable()
    End Sub

    Private Sub TransferHereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferHereToolStripMenuItem.Click
        ' Collects the distinct group names of the selected source wells and ignores ungrouped
        ' ones. For example, selected wells in groups A, A and B give the list A, B.
        Dim GroupNames As New List(Of String)
        Dim Matched As Boolean = False

        For Each v As Well In Master.SourcePlate.Wells
            If (v.Selected) Then
                If Not (IsNothing(v.Group)) Then
                    Matched = False
                    For Each KnownName As String In GroupNames
                        If (KnownName = v.Group.GroupName) Then
                            Matched = True
                            Exit For
                        End If
                    Next
                    If (Matched = False) Then
                        GroupNames.Add(v.Group.GroupName)
                    End If
                End If
            End If
        Next

        Dim GroupNotSelected As Boolean = False

        ' With exactly one group, checks whether any source well of that group is left unselected.
        If (GroupNames.Count() = 1) Then
            For Each v As Well In Master.SourcePlate.Wells
                If Not (IsNothing(v.Group)) Then
                    If (v.Group.GroupName = GroupNames(0)) Then
                        If (v.Selected = False) Then
                            GroupNotSelected = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        ' One fully selected group transfers at once. A partly selected group asks whether to add
        ' to it (Yes) or open the new-group dialog with its name filled in (No). No groups, or
        ' several, open the dialog in Mode 1 without touching the name box.
        If (GroupNames.Count() = 1) Then
            If (GroupNotSelected = True) Then
                Dim msgresult As MsgBoxResult
                msgresult = MsgBox("Not all wells from the current group are selected! Add them to the current group? Yes - Add; No - Create new group.", MsgBoxStyle.YesNoCancel)
                Select Case msgresult
                    Case MsgBoxResult.Yes
                        TransferHere(GroupNames(0))
                    Case MsgBoxResult.No
                        NewGroup.NameTextBox.Text = GroupNames(0)
                        NewGroup.Mode = 1
                        NewGroup.ShowDialog()
                    Case MsgBoxResult.Cancel
                        Exit Sub
                End Select
            Else
                TransferHere(GroupNames(0))
            End If
        Else
            NewGroup.Mode = 1
            NewGroup.ShowDialog()
        End If
    End Sub

End Class
