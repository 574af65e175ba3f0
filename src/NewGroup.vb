''' <summary>
''' Assigns the selected wells on the source and destination plates to a well group. Mode 1 builds a
''' new group from the typed name and chosen colour, and Mode 2 joins a group that already exists,
''' picked by name. When the dialog loads, it takes its default colour from the first selected
''' source well's group. In Mode 2 it also lists the existing group names and locks the colour. On
''' OK, each selected well leaves its old group's list, joins the target group and is repainted, and
''' source wells also take the typed volume. The master form's refresh routines then run, and the
''' dialog closes.
''' </summary>
Public Class NewGroup
    ''' <summary>
    ''' 1 creates a group and 2 joins an existing one; any other value skips both and only runs the
    ''' refresh calls on OK.
    ''' </summary>
    Public Mode As Short = 0

    Private Sub ColButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColButton.Click
        If Master.ColorSelectionDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ColorPanel.BackColor = Master.ColorSelectionDialog.Color
        End If
    End Sub

    Private Sub NewGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared first so the list holds only the names added below.
        NameTextBox.Items.Clear()
        ColButton.Enabled = True

        ' Only the first selected source well is checked; if it has a group, that group's colour
        ' becomes the default. A destination well's menu can open this before any source plate.
        If Not IsNothing(Master.SourcePlate) Then
            For Each W As Well In Master.SourcePlate.Wells
                If W.Selected = True Then
                    If Not IsNothing(W.Group) Then
                        Master.ColorSelectionDialog.Color = W.Group.GroupColor
                    End If

                    Exit For
                End If
            Next
        End If

        ' An existing group keeps its own colour, so the colour button is disabled here.
        If Mode = 2 Then
            ColButton.Enabled = False

            For Each G As WellGroup In Master.Groups
                NameTextBox.Items.Add(G.GroupName)
            Next
        End If

        ' With no grouped selected source well, this is whatever colour the shared dialog last
        ' held.
        ColorPanel.BackColor = Master.ColorSelectionDialog.Color
    End Sub

    Private Sub CreateNewGroup()
        ' OKButton_Click has checked that the volume is a number.
        Dim Vol As Integer = CInt(VolumeTextBox.Text)
        Dim NG As New WellGroup

        NG.SourceWells = New List(Of Well)
        NG.DestinationWells = New List(Of Well)
        NG.GroupName = NameTextBox.Text
        NG.GroupColor = ColorPanel.BackColor

        ' Removing each well from its old group's list before adding it keeps it listed in only
        ' one group.
        For Each W As Well In Master.SourcePlate.Wells
            If W.Selected = True Then
                If Not IsNothing(W.Group) Then
                    W.Group.SourceWells.Remove(W)
                End If
                NG.SourceWells.Add(W)
                W.Group = NG
                ' Only source wells take the volume; destination wells keep theirs.
                W.Volume = Vol
                W.Invalidate()
            End If
        Next

        ' A command can be made before any destination plate; it then has no destination wells.
        If Not IsNothing(Master.DestinationPlate) Then
            For Each W As Well In Master.DestinationPlate.Wells
                If W.Selected = True Then
                    If Not IsNothing(W.Group) Then
                        W.Group.DestinationWells.Remove(W)
                    End If
                    NG.DestinationWells.Add(W)
                    W.Group = NG
                    W.Invalidate()
                End If
            Next
        End If

        Master.Groups.Add(NG)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Modes 1 and 2 set the volume; text that is not a number keeps the dialog open, and no
        ' well is changed.
        If (Mode = 1 Or Mode = 2) AndAlso Not IsNumeric(VolumeTextBox.Text) Then
            MsgBox("Volume must be a number!")
            Exit Sub
        End If

        If Mode = 1 Then
            CreateNewGroup()
        End If

        If Mode = 2 Then
            ' IsNumeric accepts decimals, and CInt rounds to even: "2.5" becomes 2 and "3.5"
            ' becomes 4.
            Dim Vol As Integer = CInt(VolumeTextBox.Text), NG As WellGroup = Nothing

            ' NG is set only when the typed text exactly matches a listed name; otherwise no well
            ' changes, yet the refresh calls still run and the dialog closes.
            For Each S As String In NameTextBox.Items
                If NameTextBox.Text = S Then
                    For Each G As WellGroup In Master.Groups
                        ' If two groups share a name, the first one in Master.Groups is used.
                        If G.GroupName = NameTextBox.Text Then NG = G : Exit For
                    Next

                    Exit For
                End If
            Next

            If Not IsNothing(NG) Then
                For Each W As Well In Master.SourcePlate.Wells
                    If W.Selected = True Then
                        If Not IsNothing(W.Group) Then
                            W.Group.SourceWells.Remove(W)
                        End If

                        W.Volume = Vol
                        W.Group = NG
                        NG.SourceWells.Add(W)
                        W.Invalidate()
                    End If
                Next

                If Not IsNothing(Master.DestinationPlate) Then
                    For Each W As Well In Master.DestinationPlate.Wells
                        If W.Selected = True Then
                            If Not IsNothing(W.Group) Then
                                W.Group.DestinationWells.Remove(W)
                            End If
                            W.Group = NG
                            NG.DestinationWells.Add(W)
                            W.Invalidate()
                        End If
                    Next
                End If
            End If
        End If

        ' Runs in every mode, after all group memberships have changed.
        Master.ClearEmptyGroups()
        Master.Update_DW_Volume()
        Master.UpdateGroupList()
        Master.UpdateCommandTable()
        Me.Close()
    End Sub

    Private Sub NameTextBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameTextBox.SelectedIndexChanged
        ' With duplicate names, the last matching group sets the colour, while OK uses the first.
        For Each G As WellGroup In Master.Groups
            If NameTextBox.Text = G.GroupName Then
                ColorPanel.BackColor = G.GroupColor
            End If
        Next
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        Me.Close()
    End Sub
End Class
