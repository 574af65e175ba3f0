''' <summary>
''' One line of a DrOligo 384-plate report: the well's alphanumeric position and its sample ID.
''' </summary>
Public Class DrOligoWells
    Private strAlphaNumericPosition As String = ""
    Private strSampleID As String = ""

    Public Property AlphaNumericPosition As String
        Get
            Return Me.strAlphaNumericPosition
        End Get
        Set(ByVal value As String)
            Me.strAlphaNumericPosition = value
        End Set
    End Property
    Public Property SampleID As String
        Get
            Return Me.strSampleID
        End Get
        Set(ByVal value As String)
            Me.strSampleID = value
        End Set
    End Property
End Class
