<%@ WebService Class="LicenseServerStandIn.RequestTrialLicense1, LicenseServer" %>
