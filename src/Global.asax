<%@ Application Language="VB" %>
<script runat="server">
    ' Stand-in for the directory sign-in, which is not rebuilt: the user is the request's user name, empty when anonymous.
    Sub Session_Start(sender As Object, e As EventArgs)
        Session("UserID") = Request.ServerVariables("LOGON_USER")
    End Sub
</script>
