<%@ Page Language="VB" %>
<%-- Stand-in for the hospital system's sign-in page, which this project does not hold. Served by
     the same site through src/stubs, so it shares the session: it signs in any non-empty user name
     as the session's UserName, which GenFunction.CheckSession looks for, and returns to ReturnUrl. --%>
<script runat="server">
    Sub Page_Load()
        If Request.HttpMethod = "POST" Then
            If Request.Form("UserName") = "" Then
                lblMessage.Text = "Enter a user name."
            Else
                Session("UserName") = Request.Form("UserName")
                Response.Redirect(Request.QueryString("ReturnUrl"))
            End If
        End If
    End Sub
</script>
<html>
<body>
    <form method="post">
        User name <input name="UserName" /> <input type="submit" value="Sign in" />
        <asp:Label ID="lblMessage" runat="server" />
    </form>
</body>
</html>
