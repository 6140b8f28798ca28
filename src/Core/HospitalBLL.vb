Imports Cylaza.Sysatro.CAS.Domain

Namespace Cylaza.Sysatro.CAS.Core
    Public Class HospitalBLL
        ' The hospitals in code order; the first tells whether this site is central.
        Public Function Retrieve(ByVal objCriteria As Criteria) As List(Of HospitalDto)
            Dim hospitals As New List(Of HospitalDto)
            ' Ordering by mh_code makes the hospital with the lowest code the first element.
            For Each row As DataRow In GetTable("SELECT central FROM hospitals ORDER BY mh_code").Rows
                ' Each row becomes a DTO that carries only the central flag.
                hospitals.Add(New HospitalDto With {.CentralHospital = CBool(row("central"))})
            Next
            Return hospitals
        End Function

        Public Function RetrieveAsDt() As DataTable
            ' The quoted aliases keep the mixed-case column names HospitalCode and HospitalName,
            ' which PostgreSQL would otherwise fold to lowercase.
            Return GetTable("SELECT mh_code AS ""HospitalCode"", mhc_desc AS ""HospitalName"" FROM hospitals ORDER BY mh_code")
        End Function
    End Class
End Namespace
