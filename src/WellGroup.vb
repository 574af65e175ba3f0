' Holds a named, colored group that pairs a list of source wells with a list of destination wells,
' all set and read through plain properties.
Imports System.Drawing

Public Class WellGroup
    Private strGroupName As String = ""
    Private colGroupColor As Color = Color.WhiteSmoke

    ''' <summary>
    ''' Both lists start as Nothing, so a caller must assign a list before reading from or adding to
    ''' SourceWells or DestinationWells.
    ''' </summary>
    Private objSourceWells As List(Of Well) = Nothing
    Private objDestinationWells As List(Of Well) = Nothing

    Public Property GroupName As String
        Get
            Return Me.strGroupName
        End Get
        Set(ByVal value As String)
            Me.strGroupName = value
        End Set
    End Property
    Public Property GroupColor As Color
        Get
            Return Me.colGroupColor
        End Get
        Set(ByVal value As Color)
            Me.colGroupColor = value
        End Set
    End Property


    ''' <summary>
    ''' The getter returns the stored list itself, so adding wells through it changes this group's
    ''' wells.
    ''' </summary>
    Public Property SourceWells As List(Of Well)
        Get
            Return Me.objSourceWells
        End Get
        Set(ByVal value As List(Of Well))
            Me.objSourceWells = value
        End Set
    End Property
    Public Property DestinationWells As List(Of Well)
        Get
            Return Me.objDestinationWells
        End Get
        Set(value As List(Of Well))
            Me.objDestinationWells = value
        End Set
    End Property
End Class
