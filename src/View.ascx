<%@ Control Inherits="MELVANIA.Modules.SSRS.View" AutoEventWireup="false" %>
<%@ Register Assembly="Microsoft.ReportViewer.WebForms" Namespace="Microsoft.Reporting.WebForms" TagPrefix="rsweb" %>
<asp:Panel ID="LicensePanel" runat="server" Visible="false">
  <asp:Panel ID="LicensePanelActivateTrial" runat="server">
    <asp:Label ID="Label4" runat="server" Text="E-mail address for a trial:" />
    <asp:TextBox ID="txtTrialEmailAddress" runat="server" />
    <asp:Button ID="cmdActivateTrial" runat="server" Text="Start trial" />
    <asp:Label ID="lblActivationStatusTrial" runat="server" />
  </asp:Panel>
  <asp:Panel ID="LicensePanelActivate" runat="server">
    <asp:Label ID="Label3" runat="server" Text="Activation key:" />
    <asp:TextBox ID="txtActivationKey" runat="server" />
    <asp:Button ID="cmdActivate" runat="server" Text="Activate" />
  </asp:Panel>
</asp:Panel>
<asp:Label ID="lblMessage" runat="server" />
<asp:Label ID="lblReportName" runat="server" />
<asp:DropDownList ID="cmbReport" runat="server" AutoPostBack="true" />
<asp:Table ID="tblNavigation" runat="server">
  <asp:TableRow runat="server">
    <asp:TableCell runat="server"><asp:HyperLink ID="lnkUp" runat="server" /> <asp:Label ID="lblItemPath" runat="server" /> <asp:HyperLink ID="lnkNavigation" runat="server" /></asp:TableCell>
  </asp:TableRow>
</asp:Table>
<asp:Table ID="tblReports" runat="server" CssClass="ReportTable">
  <asp:TableHeaderRow ID="thrHeader" runat="server">
    <asp:TableHeaderCell ID="thdIcon" runat="server" />
    <asp:TableHeaderCell ID="thdItem" runat="server" Text="Item" />
    <asp:TableHeaderCell ID="thdDescription" runat="server" Text="Description" />
  </asp:TableHeaderRow>
</asp:Table>
<asp:UpdatePanel ID="updPanelReportViewer" runat="server">
  <ContentTemplate>
    <rsweb:ReportViewer ID="ReportViewer1" runat="server" />
  </ContentTemplate>
</asp:UpdatePanel>
<asp:Label ID="lblActivationStatus" runat="server" />
<asp:Panel ID="pnlLicenseQuicklinks" runat="server">
  <asp:LinkButton ID="lnkForceActivation" runat="server" Text="Enter an activation key" />
  <asp:HyperLink ID="lnkPurchaseModule" runat="server" Text="Purchase" Visible="false" />
</asp:Panel>
<asp:Panel ID="pnlModuleConfig" runat="server">
  <asp:LinkButton ID="lnkModuleSettings" runat="server" Text="Module settings" />
  <asp:LinkButton ID="lnkServerAdministration" runat="server" Text="Server administration" />
  <asp:LinkButton ID="lnkReportPermissions" runat="server" Text="Report permissions" />
</asp:Panel>
<asp:HiddenField ID="ModulePath" runat="server" />
<asp:HiddenField ID="DatePickers" runat="server" />
<asp:HiddenField ID="DateFormat" runat="server" />
<asp:HiddenField ID="SizeToReportContent" runat="server" />
<asp:HiddenField ID="Height" runat="server" />
<asp:HiddenField ID="PageTitle" runat="server" />
