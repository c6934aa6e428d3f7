<%@ Page Inherits="ExampleHost.DefaultPage" AutoEventWireup="false" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Example portal</title></head>
<body>
  <form id="Form" runat="server">
    <asp:ScriptManager ID="ScriptManager" runat="server" />
    <asp:PlaceHolder ID="ContentPane" runat="server" />
  </form>
</body>
</html>
