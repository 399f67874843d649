<%@ Page Inherits="LinkOtherSystem_LinkBuzzeBeeSetting" AutoEventWireup="false" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>BuzzeBees</title></head>
<body>
<form id="mainForm" runat="server">
<h3><asp:Label ID="lblHeader" runat="server" /></h3>
<asp:Label ID="lblShopSetting" runat="server" /> | <asp:Label ID="lblComputerSetting" runat="server" /> | <asp:Label ID="lblPaymentSetting" runat="server" />
<div id="dvUpdateText" runat="server"></div>
<div id="showContent" runat="server">
<table>
<tr><th><asp:Label ID="lblDescription" runat="server" /></th><th><asp:Label ID="lblValue" runat="server" /></th></tr>
<tr><td><asp:Label ID="lblURL" runat="server" /></td><td><asp:TextBox ID="txtURL" runat="server" /></td></tr>
<tr><td><asp:Label ID="lblToken" runat="server" /></td><td><asp:TextBox ID="txtToken" runat="server" /></td></tr>
<tr><td><asp:Label ID="lblBrandID" runat="server" /></td><td><asp:TextBox ID="txtBrandID" runat="server" /></td></tr>
<tr><td><asp:Label ID="lblMessageForVoidManual" runat="server" /></td><td><asp:TextBox ID="txtMessageForVoidManual" runat="server" /></td></tr>
<tr id="trUseSSL" runat="server"><td><asp:Label ID="lblUseSSLTLS" runat="server" /></td>
<td><asp:RadioButton ID="optUseSSL_Yes" GroupName="UseSSL" Text="Yes" runat="server" /> <asp:RadioButton ID="optUseSSL_No" GroupName="UseSSL" Text="No" runat="server" /></td></tr>
</table>
<asp:Button ID="cmdSubmit" runat="server" />
</div>
<div id="dvErrorMsg" runat="server"></div>
</form>
</body>
</html>
