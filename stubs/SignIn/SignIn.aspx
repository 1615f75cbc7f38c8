<%@ Page Language="C#" AutoEventWireup="false" Inherits="SignIn" %>
<%-- Stand-in for the larger program's sign-in page. --%>
<html>
<body>
<form id="form1" runat="server">
Staff ID <asp:TextBox ID="txtStaffID" runat="server" />
<asp:Button ID="btSignIn" runat="server" Text="Sign in" />
</form>
</body>
</html>
