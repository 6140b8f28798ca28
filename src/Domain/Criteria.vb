Namespace Cylaza.Sysatro.CAS.Domain
    ' The filter of a retrieve; an empty one takes every record.
    Public Class Criteria
    End Class
End Namespace
