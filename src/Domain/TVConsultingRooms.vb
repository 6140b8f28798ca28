Namespace Cylaza.Sysatro.CAS.Domain
    ' One TV room: the room that a display screen announces.
    Public Class TVConsultingRooms
        Public Property TrnSlNo As Double
        Public Property MhCode As String
        Public Property TrcType As String
        Public Property TrcDisplayName As String
        Public Property TrcDesc As String
        Public Property TrcStatus As Char
        Public Property UserCode As String
        Public Property TrdEditDate As DateTime
    End Class
End Namespace
