<%@ WebService Class="LicenseServerStandIn.Activate1, LicenseServer" %>
