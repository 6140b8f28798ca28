<%@ Page Language="VB" %>
<%-- Stand-in for the larger application's sign-in page: it puts the user code and hospital code
     into the session, then opens the TV rooms page. It checks no password. --%>
<script runat="server">
    Protected Sub btnSignIn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Session("UserCode") = txtUserCode.Text.Trim
        Session("HoCode") = txtHoCode.Text.Trim
        Response.Redirect("~/TV/TVRooms.aspx")
    End Sub
</script>
<!DOCTYPE html>
<html>
<head><title>Sign in</title></head>
<body>
    <form id="form1" runat="server">
        User code: <asp:TextBox ID="txtUserCode" runat="server" />
        Hospital code: <asp:TextBox ID="txtHoCode" runat="server" />
        <asp:Button ID="btnSignIn" runat="server" Text="Sign in" OnClick="btnSignIn_Click" />
    </form>
</body>
</html>
