Imports System.Diagnostics
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' One test a job of TV/TVRooms.aspx, against the site that "bash run.sh test" starts on a fresh database.
Public Class TVRoomsTests

    Private Shared Function NewName() As String
        ' Eight hex characters of a new GUID make each name unique, so tests that share one
        ' database never trip the duplicate-name check.
        Return "Room " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Private Shared Function Save(ByVal b As Browser, ByVal name As String, Optional ByVal desc As String = "") As String
        ' The Save button is sent both as the postback control and as a form field. Room type RDR
        ' and the checked active box go with every save.
        Return b.Post("BtnSaveNew", "BtnSaveNew", "Save [Alt+S]", "CMBSelType", "RDR", "txtDisplayName", name, "txtRoomDesc", desc, "chkRoomActive", "on")
    End Function

    Private Shared Function AddRoom(ByVal b As Browser, ByVal name As String, Optional ByVal desc As String = "") As String
        ' Opening the entry form first makes the save add a new room rather than update one.
        b.ClickImage("btnAddRooms")
        Return Save(b, name, desc)
    End Function

    ' The row's control prefix (RptView$ctlNN) of the room shown with that display name.
    Private Shared Function RowOf(ByVal page As String, ByVal name As String) As String
        ' The lazy match takes the first edit button after the name, so "RptView$ctl03$btnedit"
        ' gives "RptView$ctl03". It returns an empty string when no row shows the name.
        Return Regex.Match(page, Regex.Escape(name) & "[\s\S]*?name=""(RptView\$ctl\d+)\$btnedit""").Groups(1).Value
    End Function

    <Fact>
    Public Sub NotSignedIn_GoesToSignIn()
        Dim b As New Browser
        b.Get("/TV/TVRooms.aspx")
        Assert.Equal("/Login.aspx", b.Path)
    End Sub

    <Fact>
    Public Sub Page_ScriptsThemeAndImagesAreServed()
        Dim b As New Browser
        ' Picks the jQuery UI theme links and the script and image links from the signed-in page,
        ' and exactly six are expected.
        Dim links As String() = Regex.Matches(b.SignIn("H99"), "(?:src|href)=""(\.\./jqueryui/[^""]+|[^""]+\.(?:js|png))""").Select(Function(m) m.Groups(1).Value).ToArray()
        Assert.Equal(6, links.Length)
        For Each link As String In links.Concat({"../Img/edit.png", "../Img/Clear.png"})
            ' Resolves each link against /TV/, so "../Img/edit.png" becomes "/Img/edit.png". Get
            ' throws on any error status, so every file must be served.
            b.Get(New Uri(New Uri("http://site/TV/"), link).AbsolutePath)
        Next
        Assert.Matches("function ShowError[\s\S]*function confirmdelete[\s\S]*function SetDatatable", b.Get("/TV/TVRooms.js"))
    End Sub

    <Fact>
    Public Sub List_HospitalWithoutRooms_ShowsNoDataFound()
        Dim page As String = New Browser().SignIn("H99")
        Assert.Contains("No Data Found", page)
        Assert.DoesNotContain("RptView", page)
    End Sub

    <Fact>
    Public Sub Add_SavesRoomAndListsIt()
        Dim b As New Browser
        b.SignIn()
        ' On the seeded database the hospital list of the entry form offers Main Hospital.
        Assert.Contains(">Main Hospital</option>", b.ClickImage("btnAddRooms"))
        Dim name As String = NewName()
        Dim page As String = Save(b, name, "First floor")
        Assert.Contains("ShowError('Info','Data saved successfully.');", page)
        Assert.Contains("SetDatatable();", page)
        ' Cuts out the table row that holds the new name. The tempered part stops the match from
        ' starting in an earlier row.
        Dim row As String = Regex.Match(page, "<tr[^>]*>(?:(?!</tr>)[\s\S])*" & name & "[\s\S]*?</tr>").Value
        Assert.Matches("title=""Main Hospital"">\s*H01\s", row)
        Assert.Matches(">\s*Radiology Room\s*<[\s\S]*First floor\s*<[\s\S]*>\s*Yes\s*<", row)
        ' Signing in again reloads the list, which shows the room was stored and not only echoed
        ' by the partial postback.
        Assert.Contains(name, b.SignIn())
    End Sub

    <Fact>
    Public Sub Add_EmptyOrDuplicateDisplayName_Warns()
        Dim b As New Browser
        b.SignIn()
        b.ClickImage("btnAddRooms")
        Assert.Contains("ShowError('Warning','Please enter display name.');", Save(b, ""))
        Dim name As String = NewName()
        Save(b, name)
        Assert.Contains("ShowError('Warning','Unable to Save,Room Duplicated.');", AddRoom(b, name))
        ' The room itself is no duplicate of its own name.
        b.ClickImage(RowOf(b.SignIn(), name) & "$btnedit")
        ' Saving the room under its unchanged name succeeds.
        Assert.Contains("Data saved successfully.", Save(b, name, "same name"))
    End Sub

    <Fact>
    Public Sub Edit_FillsFormAndUpdatesRoom()
        Dim b As New Browser
        b.SignIn()
        Dim name As String = NewName()
        Dim page As String = b.ClickImage(RowOf(AddRoom(b, name, "old desc"), name) & "$btnedit")
        Assert.Matches("name=""txtDisplayName""[^>]*value=""" & name & """", page)
        Assert.Contains("old desc</textarea>", page)
        Assert.Contains("<option selected=""selected"" value=""RDR"">", page)
        Dim renamed As String = NewName()
        ' The active box is left out here, so the update saves the room as inactive and the list
        ' shows No.
        page = b.Post("BtnSaveNew", "BtnSaveNew", "Save [Alt+S]", "CMBSelType", "OPR", "txtDisplayName", renamed, "txtRoomDesc", "new desc")
        Assert.Contains("Data saved successfully.", page)
        ' The old name must be gone, which shows that the room was updated and not added a second
        ' time.
        Assert.DoesNotContain(name, page)
        Assert.Matches(">\s*OP Reception\s*<[\s\S]*" & renamed & "[\s\S]*new desc\s*<[\s\S]*>\s*No\s*<", page)
    End Sub

    <Fact>
    Public Sub Delete_AsksThenDeletesRoom()
        Dim b As New Browser
        b.SignIn()
        Dim name As String = NewName()
        Assert.Contains("confirmdelete();", b.ClickImage(RowOf(AddRoom(b, name), name) & "$btnDelete"))
        ' Confirms the delete by posting btnDelete as the event target, as the page's confirm
        ' script does.
        Dim page As String = b.Post("btnDelete", "__EVENTTARGET", "btnDelete")
        ' The reply closes the confirm dialog by clicking its close icon.
        Assert.Contains("$('.ui-icon-closethick').trigger('click');", page)
        Assert.Contains("ShowError('Info','Room deleted successfully');", page)
        Assert.DoesNotContain(name, page)
    End Sub

    <Fact>
    Public Sub Close_HidesFormAndShowsList()
        Dim b As New Browser
        b.SignIn()
        Assert.Contains("id=""divRoomsEntry""", b.ClickImage("btnAddRooms"))
        Dim page As String = b.Post("btnClose", "btnClose", "Close [Alt+O]")
        ' Close removes the entry form from the panel and brings back the add button.
        Assert.DoesNotContain("id=""divRoomsEntry""", page)
        Assert.Contains("id=""btnAddRooms""", page)
    End Sub

    Private Shared Sub Sql(ByVal command As String)
        ' Runs psql against the test database.
        Dim psql As New ProcessStartInfo("psql", "-h 127.0.0.1 -U tvrooms -d tvrooms_test -qc """ & command & """")
        psql.Environment("PGPASSWORD") = "tvrooms"
        ' Waiting for psql to exit makes the change land before the test goes on.
        Process.Start(psql).WaitForExit()
    End Sub

    <Fact>
    Public Sub Add_SiteNotCentral_ListsAllHospitalsInClinic()
        ' Makes every hospital non-central and adds a second one, so the form has to list more
        ' than the signed-in hospital.
        Sql("UPDATE hospitals SET central = false; INSERT INTO hospitals VALUES ('H02', 'Second Clinic', false)")
        Try
            Dim b As New Browser
            b.SignIn()
            Assert.Matches(">Main Hospital</option>\s*<option value=""H02"">Second Clinic</option>", b.ClickImage("btnAddRooms"))
        Finally
            ' Restores the seed rows even when the assertion fails, so other tests see a central
            ' site with only H01.
            Sql("DELETE FROM hospitals WHERE mh_code = 'H02'; UPDATE hospitals SET central = true")
        End Try
    End Sub

    <Fact>
    Public Sub SaveError_ShowsErrorAndGoesToLogFile()
        Dim b As New Browser
        b.SignIn()
        ' 31 x's plus 32 GUID hex characters give a unique 63-character name, longer than the
        ' column allows, as the 22001 check below shows.
        Dim name As String = New String("x"c, 31) & Guid.NewGuid().ToString("N")
        Assert.Contains("ShowError('Error','Error on saving.');", AddRoom(b, name))
        Dim log As String = File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("SITE_DIR"), "App_Data", "error.log"))
        ' The log line holds the method name, the PostgreSQL error code and its message.
        Assert.Contains("Method : btSave_Click , Exception: 22001: value too long", log)
    End Sub

End Class
