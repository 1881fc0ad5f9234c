Imports Cylaza.Sysatro.CAS.Core

Namespace Cylaza.Sysatro.CAS.Domain
    Public Class HospitalDto
        Public Property HospitalCode As String
    End Class

    ' This installation's hospital(s).
    Public Class HospitalBLL
        Public Function Retrieve(criteria As Criteria) As List(Of HospitalDto)
            Dim values As New List(Of Object)
            Dim sql = "SELECT ho_code FROM hospital" & criteria.ToWhereClause(values) & " ORDER BY ho_code"
            Return DataAccess.GetDataTable(sql, values.ToArray()).AsEnumerable().
                Select(Function(row) New HospitalDto With {.HospitalCode = row.Field(Of String)("ho_code")}).ToList()
        End Function
    End Class

    ' The hospitals of the group.
    Public Class MultiHospitalBLL
        Public Function RetrieveAsDt(criteria As Criteria) As DataTable
            Dim values As New List(Of Object)
            ' The quoted aliases keep MH_Code and MultiHospitalName in mixed case in the returned
            ' table, since PostgreSQL folds unquoted names to lower case.
            Dim sql = "SELECT mh_code AS ""MH_Code"", mh_name AS ""MultiHospitalName"" FROM multi_hospital" &
                      criteria.ToWhereClause(values) & " ORDER BY mh_code"
            Return DataAccess.GetDataTable(sql, values.ToArray())
        End Function
    End Class
End Namespace
