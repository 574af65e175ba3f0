' Builds and draws a microplate as a control holding one Well child control per well, for 96-well
' (8 by 12) or 384-well (16 by 24) layouts. The constructor picks the layout from the plate type,
' fills the well list in column order with sizes and positions, and then adds each well to
' Controls. The Paint handler draws row letters, column numbers and, for 384 plates, grid lines,
' using only the stored plate type. A click on the plate background clears the Selected flag of
' every well in the list.
Imports System
Imports System.Drawing
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class Plate

    Private strPlateName As String = "NoName"
    ''' <summary>
    ''' Stays Nothing unless the constructor gets 96 or 384; MouseClick and the constructor both
    ''' check for Nothing before looping over it.
    ''' </summary>
    Private listWells As List(Of Well) = Nothing
    ''' <summary>
    ''' Zero means no layout: Paint only draws for 96 or 384, so a plate of any other type shows
    ''' nothing.
    ''' </summary>
    Private MyPlateType As Integer = 0
    Private LabelFont As Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
    ''' <summary>
    ''' A two-pixel pen for the grid lines that Paint draws on 384-well plates.
    ''' </summary>
    Private LinePen As Pen = New Pen(Color.Black, 2)
    Private bIsDestination As Boolean = False

    ''' <summary>
    ''' The four mouse coordinates are only stored and returned through their properties; no code in
    ''' this class reads them.
    ''' </summary>
    Private intMouseDown_X As Integer = 0
    Private intMouseDown_Y As Integer = 0
    Private intMouseMove_X As Integer = 0
    Private intMouseMove_Y As Integer = 0

    Public Property PlateName() As String
        Get
            Return strPlateName
        End Get

        Set(ByVal Value As String)
            strPlateName = Value
        End Set
    End Property

    ''' <summary>
    ''' Replacing the list does not add or remove child controls, so the wells on screen can then
    ''' differ from those that MouseClick clears.
    ''' </summary>
    Public Property Wells() As List(Of Well)
        Get
            Return listWells
        End Get
        Set(ByVal Value As List(Of Well))
            listWells = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing the type after construction changes what Paint draws but does not rebuild the
    ''' wells.
    ''' </summary>
    Public Property PlateType() As Integer
        Get
            Return MyPlateType
        End Get
        Set(ByVal Value As Integer)
            MyPlateType = Value
        End Set
    End Property

    Public Property IsDestination() As Boolean
        Get
            Return bIsDestination
        End Get
        Set(ByVal Value As Boolean)
            bIsDestination = Value
        End Set
    End Property

    Public Property MouseDown_X() As Integer
        Get
            Return intMouseDown_X
        End Get
        Set(ByVal Value As Integer)
            intMouseDown_X = Value
        End Set
    End Property

    Public Property MouseDown_Y() As Integer
        Get
            Return intMouseDown_Y
        End Get
        Set(ByVal Value As Integer)
            intMouseDown_Y = Value
        End Set
    End Property

    Public Property MouseMove_X() As Integer
        Get
            Return intMouseMove_X
        End Get
        Set(ByVal Value As Integer)
            intMouseMove_X = Value
        End Set
    End Property

    Public Property MouseMove_Y() As Integer
        Get
            Return intMouseMove_Y
        End Get
        Set(ByVal Value As Integer)
            intMouseMove_Y = Value
        End Set
    End Property

    ''' <summary>
    ''' Wells are 50 by 50 pixels and touch edge to edge from (25, 25), so well 9 (A2) sits at (75,
    ''' 25) and well 96 (H12) at (575, 375). The grid covers x 25 to 625 and y 25 to 425.
    ''' </summary>
    Private Sub Initialize96Plate()
        'Populate Wells list
        Dim listWells96 As New List(Of Well)
        ' Wells are filled column by column: intRow is the row (1 = A to 8 = H) and intCount is
        ' the 1-based index in that order. For example, well 9 is A2 and well 96 is H12.
        Dim intRow As Integer = 1
        Dim intColumn As Integer = 1
        Dim strWellName As String = ""

        'Initialize points and sizes
        Dim intPointX_original As Integer = 25
        Dim intPointX As Integer = intPointX_original
        Dim intPointY_original As Integer = 25
        Dim intPointY As Integer = intPointY_original
        Dim intWellWidth As Integer = 50
        Dim intWellHeight As Integer = intWellWidth
        Dim IntWellXIncrement As Integer = intWellWidth
        Dim intWellYIncrement As Integer = intWellWidth

        ' Each pass moves one well down. After eight wells the Y position resets and X moves one
        ' column to the right.
        For intCount As Integer = 1 To 96
            Select Case intRow
                Case 1
                    strWellName = "A" & intColumn
                Case 2
                    strWellName = "B" & intColumn
                Case 3
                    strWellName = "C" & intColumn
                Case 4
                    strWellName = "D" & intColumn
                Case 5
                    strWellName = "E" & intColumn
                Case 6
                    strWellName = "F" & intColumn
                Case 7
                    strWellName = "G" & intColumn
                Case 8
                    strWellName = "H" & intColumn
            End Select

            Dim newWell As New Well(Me, intCount, strWellName, intRow, intColumn, "")
            With newWell
                .Size = New Size(intWellWidth, intWellHeight)
                .Location = New Point(intPointX, intPointY)
            End With
            listWells96.Add(newWell)

            'Set next Well point
            intPointY = intPointY + intWellYIncrement

            intRow += 1
            ' Row 9 is one past H, so the column is finished and the next well starts at the top
            ' of the next column.
            If intRow = 9 Then
                intPointY = intPointY_original

                intPointX = intPointX + IntWellXIncrement

                intColumn += 1
                intRow = 1
            End If
        Next intCount

        ' The field is set only after all 96 wells are built, so listWells never holds a partly
        ' filled list.
        listWells = listWells96
    End Sub

    ''' <summary>
    ''' Same column-order fill as the 96-well layout, but with 16 rows (A to P) of 25-pixel wells.
    ''' Well 17 (A2) sits at (50, 25) and well 384 (P24) at (600, 400).
    ''' </summary>
    Private Sub Initialize384Plate()

        'Populate Wells list
        Dim listWells384 As New List(Of Well)
        Dim intRow As Integer = 1
        Dim intColumn As Integer = 1
        Dim strWellName As String = ""

        'Initialize points and sizes
        Dim intPointX_original As Integer = 25
        Dim intPointX As Integer = intPointX_original
        Dim intPointY_original As Integer = 25
        Dim intPointY As Integer = intPointY_original
        Dim intWellWidth As Integer = 25
        Dim intWellHeight As Integer = intWellWidth
        Dim IntWellXIncrement As Integer = intWellWidth
        Dim intWellYIncrement As Integer = intWellWidth

        For intCount As Integer = 1 To 384
            Select Case intRow
                Case 1
                    strWellName = "A" & intColumn
                Case 2
                    strWellName = "B" & intColumn

                Case 3
                    strWellName = "C" & intColumn
                Case 4
                    strWellName = "D" & intColumn
                Case 5
                    strWellName = "E" & intColumn
                Case 6
                    strWellName = "F" & intColumn

                Case 7
                    strWellName = "G" & intColumn
                Case 8
                    strWellName = "H" & intColumn
                Case 9
                    strWellName = "I" & intColumn
                Case 10
                    strWellName = "J" & intColumn
                Case 11
                    strWellName = "K" & intColumn
                Case 12
                    strWellName = "L" & intColumn

                Case 13
                    strWellName = "M" & intColumn
                Case 14
                    strWellName = "N" & intColumn
                Case 15
                    strWellName = "O" & intColumn
                Case 16
                    strWellName = "P" & intColumn
            End Select

            Dim newWell As New Well(Me, intCount, strWellName, intRow, intColumn, "")
            With newWell
                .Size = New Size(intWellWidth, intWellHeight)
                .Location = New Point(intPointX, intPointY)
            End With
            listWells384.Add(newWell)

            'Set next Well point
            intPointY = intPointY + intWellYIncrement

            intRow += 1
            ' Row 17 is one past P, so this wraps to the top of the next column after every 16
            ' wells.
            If intRow = 17 Then
                intPointY = intPointY_original

                intPointX = intPointX + IntWellXIncrement

                intColumn += 1
                intRow = 1
            End If
        Next intCount

        listWells = listWells384
    End Sub

    ''' <summary>
    ''' Only 96 and 384 build wells. For any other value MyPlateType stays 0, listWells stays
    ''' Nothing and the plate is empty.
    ''' </summary>
    Sub New(ByVal PlateType As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Select Case PlateType
            Case 96
                MyPlateType = 96
                Initialize96Plate()
            Case 384
                MyPlateType = 384
                Initialize384Plate()
        End Select

        'Add Wells to Plate control
        If Not IsNothing(listWells) Then
            For Each newWell As Well In listWells
                Me.Controls.Add(newWell)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clears the background, then writes row letters down the left edge at x 5 and column numbers
    ''' along the top at y 5. Label positions follow the well pitch, 50 pixels for 96 and 25 pixels
    ''' for 384.
    ''' </summary>
    Private Sub Plate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Select Case MyPlateType
            Case 96
                e.Graphics.Clear(Color.LightGray)
                ' Row labels start at y 30, five pixels below the top of row A at y 25, and step
                ' 50 pixels per row, so H is drawn at y 380.
                Dim intPointY As Integer = 30
                Dim intPointX As Integer
                Dim strLetter As String = ""

                'Draw Rows
                For intCount As Integer = 1 To 8
                    Select Case intCount
                        Case 1
                            strLetter = "A"
                        Case 2
                            strLetter = "B"
                        Case 3
                            strLetter = "C"
                        Case 4
                            strLetter = "D"
                        Case 5
                            strLetter = "E"
                        Case 6
                            strLetter = "F"
                        Case 7
                            strLetter = "G"
                        Case 8
                            strLetter = "H"
                    End Select

                    e.Graphics.DrawString(strLetter, LabelFont, Brushes.Black, 5, intPointY)
                    intPointY = intPointY + 50
                Next

                'Draw Columns
                intPointX = 30
                For intColumn As Integer = 1 To 12
                    ' The column number is converted to text for drawing.
                    e.Graphics.DrawString(intColumn, LabelFont, Brushes.Black, intPointX, 5)
                    intPointX = intPointX + 50
                Next
            Case 384
                e.Graphics.Clear(Color.LightGray)
                ' For 384 plates the labels line up with the well tops: row n is drawn at y 25 +
                ' 25 × (n − 1), so P is at y 400.
                Dim intPointY As Integer = 25
                Dim intPointX As Integer
                Dim strLetter As String = ""

                'Draw Rows
                For intCount As Integer = 1 To 16
                    Select Case intCount
                        Case 1
                            strLetter = "A"
                        Case 2
                            strLetter = "B"

                            ' Horizontal lines are drawn on rows B, F, L and P, at the y of that
                            ' row's label: 50, 150, 300 and 400. Each runs from x 15 to the
                            ' control's width.
                            e.Graphics.DrawLine(LinePen, New Point(15, intPointY), New Point(Me.Width, intPointY))
                        Case 3
                            strLetter = "C"
                        Case 4
                            strLetter = "D"
                        Case 5
                            strLetter = "E"
                        Case 6
                            strLetter = "F"

                            e.Graphics.DrawLine(LinePen, New Point(15, intPointY), New Point(Me.Width, intPointY))
                        Case 7
                            strLetter = "G"
                        Case 8
                            strLetter = "H"
                        Case 9
                            strLetter = "I"
                        Case 10
                            strLetter = "J"
                        Case 11
                            strLetter = "K"
                        Case 12
                            strLetter = "L"

                            e.Graphics.DrawLine(LinePen, New Point(15, intPointY), New Point(Me.Width, intPointY))
                        Case 13
                            strLetter = "M"
                        Case 14
                            strLetter = "N"
                        Case 15
                            strLetter = "O"
                        Case 16
                            strLetter = "P"

                            e.Graphics.DrawLine(LinePen, New Point(15, intPointY), New Point(Me.Width, intPointY))
                    End Select

                    e.Graphics.DrawString(strLetter, LabelFont, Brushes.Black, 5, intPointY)
                    intPointY = intPointY + 25
                Next

                'Draw Columns
                intPointX = 25
                For intColumn As Integer = 1 To 24

                    Select Case intColumn
                        Case 3
                            ' Vertical lines are drawn at columns 3, 7, 11, 15, 19 and 23. This
                            ' puts them at x 75, 175, 275, 375, 475 and 575, each running from y
                            ' 15 to the control's height.
                            e.Graphics.DrawLine(LinePen, New Point(intPointX, 15), New Point(intPointX, Me.Height))
                        Case 7
                            e.Graphics.DrawLine(LinePen, New Point(intPointX, 15), New Point(intPointX, Me.Height))
                        Case 11
                            e.Graphics.DrawLine(LinePen, New Point(intPointX, 15), New Point(intPointX, Me.Height))
                        Case 15
                            e.Graphics.DrawLine(LinePen, New Point(intPointX, 15), New Point(intPointX, Me.Height))
                        Case 19
                            e.Graphics.DrawLine(LinePen, New Point(intPointX, 15), New Point(intPointX, Me.Height))
                        Case 23
                            e.Graphics.DrawLine(LinePen, New Point(intPointX, 15), New Point(intPointX, Me.Height))
                    End Select

                    ' Each column number is drawn after any vertical line for that column, so the
                    ' label is painted over the line.
                    e.Graphics.DrawString(intColumn, LabelFont, Brushes.Black, intPointX, 5)
                    intPointX = intPointX + 25
                Next
        End Select
    End Sub

    Private Sub Plate_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' Wells are child controls, so clicks on a well go to that well and do not reach this
        ' handler. Only a click on the plate background clears the selection. Each well is
        ' invalidated so it repaints unselected. A plate of another type has no wells.
        If Not IsNothing(listWells) Then
            For Each Well As Well In listWells
                Well.Selected = False
                Well.Invalidate()
            Next
        End If
    End Sub
End Class
