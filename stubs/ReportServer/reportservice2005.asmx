<%@ WebService Class="ReportServerStandIn.ReportService2005, ReportServer" %>
