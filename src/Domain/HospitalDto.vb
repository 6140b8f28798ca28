Namespace Cylaza.Sysatro.CAS.Domain
    Public Class HospitalDto
        ''' <summary>
        ''' Filled from the hospitals table's central column by HospitalBLL.Retrieve.
        ''' </summary>
        Public Property CentralHospital As Boolean
    End Class
End Namespace
