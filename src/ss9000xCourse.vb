''' <summary>
''' Holds one course record, with every value kept as a string, including the update time and the
''' combined lonlat. The constructor copies its eight arguments into the matching public fields.
''' courseSorter reads the country, state and courseName fields to order these records.
''' </summary>
Public Class ss9000xCourse
    Public courseID As String
    Public courseName As String
    Public clubName As String
    Public country As String
    Public state As String
    Public city As String
    Public updateTime As String
    Public lonlat As String

    Public Sub New(ByVal _courseID As String, _
                   ByVal _courseName As String, _
                   ByVal _clubName As String, _
                   ByVal _country As String, _
                   ByVal _state As String, _
                   ByVal _city As String, _
                   ByVal _updateTime As String, _
                   ByVal _lonlat As String)
        courseID = _courseID
        courseName = _courseName
        clubName = _clubName
        country = _country
        state = _state
        city = _city
        updateTime = _updateTime
        lonlat = _lonlat
    End Sub
End Class
