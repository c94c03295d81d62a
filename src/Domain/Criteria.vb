Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Conditions for a Retrieve call. Each condition compares a column with a value; the value is
    ''' sent to the database as a parameter.
    ''' </summary>
    Public Class Criteria
        Friend ReadOnly Conditions As New List(Of Tuple(Of String, String, Object))

        ''' <summary>
        ''' Adds "field op value". The last argument keeps its place for callers that pass an empty
        ''' string; it is not used.
        ''' </summary>
        Public Sub Add(ByVal field As String, ByVal op As String, ByVal value As Object, ByVal unused As String)
            Conditions.Add(Tuple.Create(field, op, value))
        End Sub
    End Class
End Namespace
