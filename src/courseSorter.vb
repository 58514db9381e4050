' Orders courses by a list of fields, tried in the order given by SortFields. A Nothing course
' sorts before any real one. Otherwise the first field whose strings differ decides the result.
' For example, two courses with country "US" and states "CA" and "TX" are ordered by state, giving
' a negative result. If every field matches, the loop ends and the function's default result of 0
' is returned.
Imports System.Collections.Generic

Public Class courseSorter
    Implements IComparer(Of ss9000xCourse)

    ''' <summary>
    ''' Array order is priority order. An empty array skips the loop, so every pair of non-Nothing
    ''' courses compares equal.
    ''' </summary>
    Public Property SortFields As Field() = New Field() {Field.country, Field.state, Field.name}

    Public Enum Field
        country
        state
        name
    End Enum

    Private ReadOnly Property Equal As Integer
        Get
            Return 0
        End Get
    End Property

    Private ReadOnly Property LessThan As Integer
        Get
            Return -1
        End Get
    End Property

    Private ReadOnly Property GreaterThan As Integer
        Get
            Return 1
        End Get
    End Property

    Public Function Compare(ByVal x As ss9000xCourse, ByVal y As ss9000xCourse) As Integer Implements System.Collections.Generic.IComparer(Of ss9000xCourse).Compare

        If x Is Nothing Then
            If y Is Nothing Then
                Return Equal
            Else
                Return LessThan
            End If
        End If

        If y Is Nothing Then
            Return GreaterThan
        End If

        Dim result As Integer
        Dim sortField As Field

        ' Only a tie on the current field lets the next field be tried.
        For Each sortField In SortFields
            result = CompareCore(x, y, sortField)
            If Not result = Equal Then
                Return result
            End If
        Next
    End Function

    Private Function CompareCore(ByVal x As ss9000xCourse, ByVal y As ss9000xCourse, ByVal sortField As Field) As Integer
        Dim xStr As String = ""
        Dim yStr As String = ""
        Select Case sortField
            Case Field.country
                xStr = x.country
                yStr = y.country
            Case Field.state
                xStr = x.state
                yStr = y.state
            Case Field.name
                xStr = x.courseName
                yStr = y.courseName
        End Select
        ' String.CompareTo uses the current culture's rules, so the order can differ between
        ' machines.
        Return xStr.CompareTo(yStr)
    End Function

End Class
