<%-- Stand-in for the hospital system's sign-in, which is not rebuilt here: it stores the hospital code in the session and returns to ReturnUrl. --%>
<%@ Page Language="VB" %>
<script runat="server">
    Protected Sub btSignIn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Session("hocode") = txtHoCode.Text.Trim()
        Response.Redirect(Request.QueryString("ReturnUrl"))
    End Sub
</script>
<html>
<body>
    <form id="form1" runat="server">
        Hospital code: <asp:TextBox ID="txtHoCode" runat="server" />
        <asp:Button ID="btSignIn" runat="server" Text="Sign in" OnClick="btSignIn_Click" />
    </form>
</body>
</html>
