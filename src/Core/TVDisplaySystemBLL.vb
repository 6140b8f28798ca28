Imports Cylaza.Sysatro.CAS.Domain

Namespace Cylaza.Sysatro.CAS.Core
    Public Class TVDisplaySystemBLL

        ' The rooms of a hospital, or only the one that trnSlNo names when it is not empty.
        ' Type is the room type's name; the page passes empty strings as extra1 and extra2, which filter nothing.
        Public Function GetTVConsultingRooms(ByVal hoCode As String, ByVal trnSlNo As String, ByVal extra1 As String, ByVal extra2 As String) As DataTable
            Return GetTable("SELECT r.trn_slno, r.mh_code, h.mhc_desc, CASE r.trc_type WHEN 'DRC' THEN 'Dr Consulting' " &
                            "WHEN 'RDR' THEN 'Radiology Room' WHEN 'PDR' THEN 'Pharmacy Dispensing' WHEN 'PBR' THEN 'Pharmacy Billing' " &
                            "WHEN 'LRD' THEN 'Lab Result Delivery' WHEN 'OPR' THEN 'OP Reception' END AS type, r.trc_type, " &
                            "r.trc_displayname, r.trc_desc, r.trc_status FROM tv_rooms r LEFT JOIN hospitals h ON h.mh_code = r.mh_code " &
                            "WHERE r.mh_code = @p0 AND (@p1 = '' OR r.trn_slno::text = @p1) ORDER BY r.trn_slno", hoCode, trnSlNo)
        End Function

        ' How many other rooms of the hospital have the room's display name.
        Public Function DuplicateTVConsultingRooms(ByVal room As TVConsultingRooms, ByVal hoCode As String) As Integer
            Return CInt(GetTable("SELECT count(*) FROM tv_rooms WHERE mh_code = @p0 AND trc_displayname = @p1 AND trn_slno <> @p2",
                                 hoCode, room.TrcDisplayName, room.TrnSlNo).Rows(0)(0))
        End Function

        ' Adds the room when TrnSlNo is 0, else updates the room of that number.
        Public Function SaveTVConsultingRooms(ByVal room As TVConsultingRooms) As Boolean
            Dim values() As Object = {room.MhCode, room.TrcType, room.TrcDisplayName, room.TrcDesc, room.TrcStatus, room.UserCode, room.TrdEditDate, room.TrnSlNo}
            If room.TrnSlNo = 0 Then
                Return Execute("INSERT INTO tv_rooms (mh_code, trc_type, trc_displayname, trc_desc, trc_status, user_code, trd_edit_date) " &
                               "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", values.Take(7).ToArray()) = 1
            End If
            Return Execute("UPDATE tv_rooms SET mh_code = @p0, trc_type = @p1, trc_displayname = @p2, trc_desc = @p3, trc_status = @p4, " &
                           "user_code = @p5, trd_edit_date = @p6 WHERE trn_slno = @p7", values) = 1
        End Function

        Public Function DeleteTVConsultingRooms(ByVal trnSlNo As String, ByVal hoCode As String, ByVal userCode As String) As Boolean
            Return Execute("DELETE FROM tv_rooms WHERE trn_slno::text = @p0 AND mh_code = @p1", trnSlNo, hoCode) > 0
        End Function

    End Class
End Namespace
