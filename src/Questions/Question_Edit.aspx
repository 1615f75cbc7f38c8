<%@ Page Language="C#" AutoEventWireup="false" Inherits="Questions_Question_Edit" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<html>
<head id="Head1" runat="server"><meta charset="utf-8" /><title>Question</title></head>
<body>
<form id="form1" runat="server">
<asp:ScriptManager ID="ScriptManager1" runat="server" />
<h2><asp:Label ID="lbQuestionHeader" runat="server" /></h2>
<p>Name <asp:TextBox ID="txtQDDName" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtQDDName" ErrorMessage="*" /></p>
<p>Display name <asp:TextBox ID="txtQDDDisplayInFront" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtQDDDisplayInFront" ErrorMessage="*" /></p>
<p>Type <asp:DropDownList ID="ddlQDDType" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator6" runat="server" ControlToValidate="ddlQDDType" ErrorMessage="*" /></p>
<p>Required <asp:DropDownList ID="ddlIsRequired" runat="server">
<asp:ListItem Value="" /><asp:ListItem Value="1" Text="Yes" /><asp:ListItem Value="0" Text="No" />
</asp:DropDownList>
<asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="ddlIsRequired" ErrorMessage="*" /></p>
<p>Ordering <asp:TextBox ID="txtQDDOrdering" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtQDDOrdering" ErrorMessage="*" />
<ajaxToolkit:FilteredTextBoxExtender ID="FilteredTextBoxExtender1" runat="server" TargetControlID="txtQDDOrdering" FilterType="Numbers" /></p>
<asp:Button ID="btSaveQuestion" runat="server" Text="Save" />
<asp:Button ID="btUpdateQuestion" runat="server" Text="Update" Visible="false" />
<asp:Button ID="btCancel" runat="server" Text="Cancel" CausesValidation="false" />
<div id="ErrMsg" runat="server"></div>
</form>
</body>
</html>
