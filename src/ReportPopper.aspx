<%@ Page Inherits="MELVANIA.Modules.SSRS.ReportPopper" AutoEventWireup="false" %>
<%@ Register Assembly="Microsoft.ReportViewer.WebForms" Namespace="Microsoft.Reporting.WebForms" TagPrefix="rsweb" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Report</title></head>
<body>
  <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager2" runat="server" />
    <rsweb:ReportViewer ID="ReportViewer2" runat="server" />
  </form>
</body>
</html>
