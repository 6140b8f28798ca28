Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain

Partial Class DisplaySystem_TVRooms
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' _GenFun supplies the session check, the client-script injection and the log writing used
    ''' throughout. _TVDisplaySystemBLL does every room read, duplicate check, save and delete. Both
    ''' are created anew with each page instance, so they keep nothing between requests.
    ''' </summary>
    Dim _GenFun As New GenFunction
    Dim _TVDisplaySystemBLL As New TVDisplaySystemBLL

#Region "Page Load Event"
    ''' <summary>
    ''' The TV session check runs on every request, postbacks included, before any other work. The
    ''' room list is bound only on the first load; handlers rebind it themselves after they change
    ''' data.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _GenFun.CheckTVSession()
        If Not IsPostBack Then
            FillRoomRepeater()
        End If
    End Sub
#End Region

#Region "Functions"

#Region "Fill Room Repeater"
    ''' <summary>
    ''' Loads the rooms for the clinic in Session("HoCode"), passing empty strings for the other
    ''' three filters, and switches between the list panel and the no-content panel. It is called
    ''' from Page_Load, after a save, on close and after a delete.
    ''' </summary>
    Public Sub FillRoomRepeater()

        Try
            Dim dtRooms As DataTable = _TVDisplaySystemBLL.GetTVConsultingRooms(Session("HoCode"), "", "", "")
            ' The two conditions are complementary, so exactly one branch runs. Binding Nothing
            ' here clears any rows left from an earlier bind.
            If IsNothing(dtRooms) OrElse dtRooms.Rows.Count <= 0 Then
                DivViewRooms.Visible = False
                divAddRoom.Visible = True
                DivNoContent.Visible = True
                RptView.DataSource = Nothing
                RptView.DataBind()
            End If
            If Not IsNothing(dtRooms) AndAlso dtRooms.Rows.Count > 0 Then
                DivViewRooms.Visible = True
                divAddRoom.Visible = True
                DivNoContent.Visible = False
                ' Binding a DataTable binds its DefaultView, so this sort applies to the Repeater
                ' and the newest serial comes first. For example, serials 3, 7 and 5 are listed as
                ' 7, 5, 3.
                dtRooms.DefaultView.Sort = "TRN_SLNO desc"
                RptView.DataSource = dtRooms
                RptView.DataBind()
                ' SetDatatable() is queued only when rows exist, after DataBind, so the rendered
                ' rows are present when the script runs.
                _GenFun.RunScript(Me, "SetDatatable();", True)
            End If
        Catch ex As Exception
            ' A failure is only logged, and the panels keep whatever visibility was set before the
            ' exception.
            _GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
#End Region

#Region "Fill Clinic"
    ''' <summary>
    ''' If the first hospital record is not central, the list is filled from RetrieveAsDt and
    ''' locked. Otherwise it shows the user's groups for Session("UserCode"), preselects the session
    ''' clinic, and locks when there is a single choice.
    ''' </summary>
    Private Sub FillClinic()
        Dim _objHospital As New HospitalBLL
        Dim _HospitalDto As HospitalDto
        Dim objCriteria As New Criteria
        _HospitalDto = _objHospital.Retrieve(objCriteria)(0)
        If (_HospitalDto.CentralHospital = False) Then
            ddlClinic.Enabled = False

            Dim dtClinic As DataTable = _objHospital.RetrieveAsDt()
            With ddlClinic
                .DataSource = dtClinic
                .DataValueField = "HospitalCode"
                .DataTextField = "HospitalName"
                .DataBind()
            End With
        Else
            Dim dtClinic As DataTable = New UserProfileBLL().GetUserGroups(Session("UserCode"))
            If Not IsNothing(dtClinic) Then
                ddlClinic.Enabled = True
                With ddlClinic
                    .DataSource = dtClinic
                    .DataValueField = "MH_CODE"
                    .DataTextField = "MHC_DESC"
                    .DataBind()
                    If Not IsNothing(Session("HoCode")) Then
                        ddlClinic.SelectedValue = Session("HoCode").ToString.Trim
                    End If
                    ' With only one clinic available there is nothing to choose, so the list is
                    ' disabled.
                    If (dtClinic.Rows.Count = 1) Then
                        ddlClinic.Enabled = False
                    End If
                End With
            End If
        End If
    End Sub
#End Region

#Region "Clear All"
    ''' <summary>
    ''' hdnTrnSlNo is set to 0 rather than left empty, so btSave_Click always copies a serial into
    ''' TrnSlNo, and that serial is 0 for a form opened with Add.
    ''' </summary>
    Public Sub ClearAll()
        txtDisplayName.Value = String.Empty
        txtRoomDesc.Value = String.Empty
        chkRoomActive.Checked = True
        hdnTrnSlNo.Value = 0
    End Sub
#End Region

#End Region

#Region "Button Events"

    ''' <summary>
    ''' Both save buttons share this handler. The steps are: require a display name, build the room,
    ''' check for duplicates against the session clinic, save, and then reset the form and rebind.
    ''' </summary>
    Protected Sub btSave_Click(sender As Object, e As System.EventArgs) Handles btSave.Click, BtnSaveNew.Click

        Try
            Dim _duplicateCount As Integer
            Dim _TVConsultingRooms As New TVConsultingRooms

            If txtDisplayName.Value = "" Then
                _GenFun.RunScript(Me, "ShowError('Warning','Please enter display name.');", False)
                Exit Sub
            End If
            With _TVConsultingRooms
                ' A non-empty value is converted to Double, for example "12" becomes 12.0.
                ' Non-numeric text throws, and the Catch below reports it as a save error.
                If hdnTrnSlNo.Value <> "" Then
                    .TrnSlNo = CType(hdnTrnSlNo.Value, Double)
                End If
                .MhCode = ddlClinic.SelectedValue
                .TrcDesc = txtRoomDesc.Value
                .TrcDisplayName = txtDisplayName.Value
                ' The status is stored as the character Y or N, the same letters
                ' RptView_ItemCommand reads back from TRC_STATUS.
                If chkRoomActive.Checked = True Then
                    .TrcStatus = "Y"c
                Else
                    .TrcStatus = "N"c
                End If

                .UserCode = Session("UserCode")
                .TrdEditDate = Now
                .TrcType = CMBSelType.Value
            End With

            _duplicateCount = _TVDisplaySystemBLL.DuplicateTVConsultingRooms(_TVConsultingRooms, Session("HoCode"))
            ' Any count above zero stops the save before SaveTVConsultingRooms is called.
            If _duplicateCount > 0 Then
                _GenFun.RunScript(Me, "ShowError('Warning','Unable to Save,Room Duplicated.');", False)
                Exit Sub
            End If
            Dim isSaved As Boolean
            isSaved = _TVDisplaySystemBLL.SaveTVConsultingRooms(_TVConsultingRooms)
            If isSaved Then
                ClearAll()
                _GenFun.RunScript(Me, "ShowError('Info','Data saved successfully.');", False)
                ' On success the entry overlay is hidden, the Add button and footer return, and
                ' the list is rebound so the new or edited row appears.
                divBackground.Visible = False
                divRoomsEntry.Visible = False
                divAddRoom.Visible = True
                FooterTools.Visible = True
                FillRoomRepeater()
            Else
                _GenFun.RunScript(Me, "ShowError('Error','Error on saving.');", True)
            End If

        Catch ex As Exception
            _GenFun.RunScript(Me, "ShowError('Error','Error on saving.');", True)
            _GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Closing does not clear the form. The next Add calls ClearAll, and the next Edit overwrites
    ''' every field.
    ''' </summary>
    Protected Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click
        FillRoomRepeater()
        divBackground.Visible = False
        divRoomsEntry.Visible = False
        divAddRoom.Visible = True
        FooterTools.Visible = True
    End Sub

    ''' <summary>
    ''' CommandArgument carries the room serial. Edit loads that one room into the form. Delete only
    ''' records the serial and the row's clinic code in hidden fields and asks the client to
    ''' confirm; btnDelete_ServerClick then reads those fields on a later postback.
    ''' </summary>
    Protected Sub RptView_ItemCommand(source As Object, e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptView.ItemCommand

        Try
            If e.CommandName = "Edit" Then
                ' The panels are shown before the lookup, so the form opens even when no row is
                ' found.
                divBackground.Visible = True
                divRoomsEntry.Visible = True
                Dim dtRooms As DataTable = _TVDisplaySystemBLL.GetTVConsultingRooms(Session("HoCode"), e.CommandArgument.ToString, "", "")
                If Not IsNothing(dtRooms) AndAlso dtRooms.Rows.Count > 0 Then
                    ' FillClinic rebinds ddlClinic, so it must run before the room's MH_CODE is
                    ' selected.
                    FillClinic()
                    hdnTrnSlNo.Value = e.CommandArgument.ToString
                    ddlClinic.SelectedValue = dtRooms.Rows(0)("MH_CODE")
                    txtDisplayName.Value = dtRooms.Rows(0)("TRC_DISPLAYNAME")
                    txtRoomDesc.Value = dtRooms.Rows(0)("TRC_DESC")
                    CMBSelType.Value = dtRooms.Rows(0)("TRC_TYPE")
                    ' Any status other than "Y" leaves the box unchecked.
                    If dtRooms.Rows(0)("TRC_STATUS") = "Y" Then
                        chkRoomActive.Checked = True
                    Else
                        chkRoomActive.Checked = False
                    End If
                End If
            End If

            If e.CommandName = "Delete" Then
                hdnTrnSlNo.Value = e.CommandArgument.ToString
                Dim hdnMhCode As HtmlInputHidden = CType(e.Item.FindControl("hdnMhCode"), HtmlInputHidden)
                hdnHoCode.Value = hdnMhCode.Value.Trim
                _GenFun.RunScript(Me, "confirmdelete();", True)
            End If

        Catch ex As Exception
            _GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' The form is cleared and the list hidden before the clinics are filled, so the form always
    ''' opens blank.
    ''' </summary>
    Protected Sub btnAddRooms_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnAddRooms.Click
        ClearAll()
        DivNoContent.Visible = False
        divBackground.Visible = True
        divAddRoom.Visible = False
        FooterTools.Visible = False
        divRoomsEntry.Visible = True
        DivViewRooms.Visible = False
        FillClinic()
    End Sub

    Protected Sub btnDelete_ServerClick(sender As Object, e As System.EventArgs) Handles btnDelete.ServerClick
        Dim isDeleted As Boolean
        Try
            ' The hidden serial and clinic code come from the Delete command in
            ' RptView_ItemCommand.
            isDeleted = _TVDisplaySystemBLL.DeleteTVConsultingRooms(hdnTrnSlNo.Value.Trim, hdnHoCode.Value, Session("UserCode"))
            If isDeleted Then
                ' Clicking the close icon on the client dismisses the confirmation dialog before
                ' the result message is shown.
                _GenFun.RunScript(Me, "  $('.ui-icon-closethick').trigger('click');", True)
                _GenFun.RunScript(Me, "ShowError('Info','Room deleted successfully');", False)
                FillRoomRepeater()
            Else
                _GenFun.RunScript(Me, "ShowError('Error','Error on deletion');", True)
            End If
        Catch ex As Exception
            ' JavaScriptStringEncode escapes quotes and line breaks in the message, so they do not
            ' break the ShowError call.
            _GenFun.RunScript(Me, "ShowError('Warning','" & HttpUtility.JavaScriptStringEncode(ex.Message) & "');", True)
            _GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

End Class
