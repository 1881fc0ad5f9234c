Namespace Cylaza.Sysatro.CAS.Core
    ' Conditions that a BLL turns into a parameterised WHERE clause; an empty Criteria means all rows.
    Public Class Criteria
        Private ReadOnly _conditions As New List(Of Tuple(Of String, String, Object, String))

        Public Sub Add(field As String, [operator] As String, value As Object, join As String)
            _conditions.Add(Tuple.Create(field, [operator], value, join))
        End Sub

        ' Appends the values to the command's values (bound as @p0, @p1, ...) and returns " WHERE ..." or "".
        Public Function ToWhereClause(values As List(Of Object)) As String
            Dim clause As New Text.StringBuilder
            For Each condition In _conditions
                clause.AppendFormat(" {0} {1} @p{2} {3}", condition.Item1, condition.Item2, values.Count, condition.Item4)
                values.Add(condition.Item3)
            Next
            Return If(clause.Length = 0, "", " WHERE" & clause.ToString())
        End Function
    End Class
End Namespace
