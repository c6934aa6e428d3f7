<%@ Control Inherits="MELVANIA.Modules.SSRS.FolderPermissions" AutoEventWireup="false" %>
<%@ Register TagPrefix="dnn" Namespace="DotNetNuke.UI.UserControls" Assembly="DotNetNuke" %>
<asp:MultiView ID="mvPermissions" runat="server" ActiveViewIndex="0">
  <asp:View ID="vwFolderPermissions" runat="server">
    <asp:Label ID="lblMessage" runat="server" />
    <asp:Table ID="tblSelectors" runat="server">
      <asp:TableRow ID="TableRowa1" runat="server">
        <asp:TableCell ID="TableCella1" runat="server"><dnn:LabelControl ID="lblReportServer" runat="server" Text="Report server" /></asp:TableCell>
        <asp:TableCell ID="TableCella2" runat="server"><asp:DropDownList ID="cmbReportServer" runat="server" AutoPostBack="true" /></asp:TableCell>
      </asp:TableRow>
      <asp:TableRow ID="TableRowa3" runat="server">
        <asp:TableCell ID="TableCella5" runat="server"><dnn:LabelControl ID="lblFolder" runat="server" Text="Folder" /></asp:TableCell>
        <asp:TableCell ID="TableCella6" runat="server"><asp:DropDownList ID="cmbFolder" runat="server" AutoPostBack="true" /></asp:TableCell>
      </asp:TableRow>
    </asp:Table>
    <asp:Table ID="tblReports" runat="server">
      <asp:TableHeaderRow ID="thrHeader" runat="server" />
    </asp:Table>
    <asp:LinkButton ID="btnDeleteFolderPermissions" runat="server" Text="Delete the folder's permissions" />
    <asp:LinkButton ID="cmdBack" runat="server" Text="Back" />
  </asp:View>
  <asp:View ID="vwReportPermissions" runat="server">
    <asp:Label ID="Label1" runat="server" Text="Type:" /> <asp:Label ID="lblItemType" runat="server" />
    <asp:Label ID="Label2" runat="server" Text="Path:" /> <asp:Label ID="lblItemPath" runat="server" />
    <asp:Repeater ID="rptRoles" runat="server">
      <HeaderTemplate><table><tr><th>Role</th><th>View</th></tr></HeaderTemplate>
      <ItemTemplate>
        <tr>
          <td><asp:Label ID="lblRoleId" runat="server" Text='<%# Eval("RoleId") %>' Visible="false" /><asp:Label ID="lblRoleName" runat="server" Text='<%# Eval("RoleName") %>' /></td>
          <td><asp:CheckBox ID="chkAllowView" runat="server" Checked='<%# Convert.ToBoolean(Eval("AllowView")) %>' /></td>
        </tr>
      </ItemTemplate>
      <FooterTemplate></table></FooterTemplate>
    </asp:Repeater>
    <asp:LinkButton ID="lnkSave" runat="server" Text="Save" />
    <asp:LinkButton ID="lnkCancel" runat="server" Text="Cancel" />
  </asp:View>
</asp:MultiView>
