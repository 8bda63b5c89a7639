<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MilestoneTradeFinanceView.aspx.vb" Inherits="MilestoneTradeFinanceView" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Milestone Trade Finance View</title></head>
<body>
<form id="form1" runat="server">
  <label>System ID <asp:TextBox ID="uxSystemID" runat="server" /></label>
  <label>Product
    <asp:DropDownList ID="uxProduct" runat="server">
      <asp:ListItem Value="0" Text="All" />
      <asp:ListItem Value="LC" Text="LC" />
      <asp:ListItem Value="BG" Text="BG" />
    </asp:DropDownList>
  </label>
  <label>From Date (DD/MM/YYYY) <asp:TextBox ID="uxFromDate" runat="server" /></label>
  <label>To Date (DD/MM/YYYY) <asp:TextBox ID="uxToDate" runat="server" /></label>
  <asp:Button ID="uxSearch" runat="server" Text="Search" />
  <asp:Button ID="uxClear" runat="server" Text="Clear" />
  <asp:GridView ID="uxMilestoneTradeGrid" runat="server" AllowPaging="True" />
</form>
</body>
</html>
