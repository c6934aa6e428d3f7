<%@ Control Inherits="MELVANIA.Modules.SSRS.ServerAdmin" AutoEventWireup="false" %>
<asp:Label ID="lblMessage" runat="server" Visible="false" />
<asp:DataGrid ID="dgServers" runat="server" DataKeyField="ServerId" AutoGenerateColumns="false" ShowFooter="true">
  <Columns>
    <asp:TemplateColumn HeaderText="Server URL">
      <ItemTemplate><asp:Label ID="lblServerURL" runat="server" Text='<%# Eval("ServerURL") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="txtServerURL" runat="server" Text='<%# Eval("ServerURL") %>' /></EditItemTemplate>
      <FooterTemplate><asp:TextBox ID="txtServerURL" runat="server" /></FooterTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="User name">
      <ItemTemplate><asp:Label ID="lblUsername" runat="server" Text='<%# Eval("UserName") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="txtUsername" runat="server" Text='<%# Eval("UserName") %>' /></EditItemTemplate>
      <FooterTemplate><asp:TextBox ID="txtUsername" runat="server" /></FooterTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Password">
      <EditItemTemplate><asp:TextBox ID="txtPassword" runat="server" TextMode="Password" /></EditItemTemplate>
      <FooterTemplate><asp:TextBox ID="txtPassword" runat="server" TextMode="Password" /></FooterTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Domain">
      <ItemTemplate><asp:Label ID="lblDomain" runat="server" Text='<%# Eval("Domain") %>' /></ItemTemplate>
      <EditItemTemplate><asp:TextBox ID="txtDomain" runat="server" Text='<%# Eval("Domain") %>' /></EditItemTemplate>
      <FooterTemplate><asp:TextBox ID="txtDomain" runat="server" /></FooterTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn HeaderText="Version">
      <ItemTemplate><asp:Label ID="lblServerVersion" runat="server" Text='<%# Eval("ServerVersion") %>' /></ItemTemplate>
      <EditItemTemplate>
        <asp:DropDownList ID="cmbServerVersion" runat="server" SelectedValue='<%# Eval("ServerVersion") %>'>
          <asp:ListItem>RS2008</asp:ListItem><asp:ListItem>RS2012</asp:ListItem><asp:ListItem>RS2014</asp:ListItem><asp:ListItem>RS2016</asp:ListItem>
          <asp:ListItem>RS2017</asp:ListItem><asp:ListItem>RS2019</asp:ListItem><asp:ListItem>RS2022</asp:ListItem><asp:ListItem>RS2005</asp:ListItem><asp:ListItem>RSAZURE</asp:ListItem>
        </asp:DropDownList>
      </EditItemTemplate>
      <FooterTemplate>
        <asp:DropDownList ID="cmbServerVersion" runat="server">
          <asp:ListItem>RS2008</asp:ListItem><asp:ListItem>RS2012</asp:ListItem><asp:ListItem>RS2014</asp:ListItem><asp:ListItem>RS2016</asp:ListItem>
          <asp:ListItem>RS2017</asp:ListItem><asp:ListItem>RS2019</asp:ListItem><asp:ListItem>RS2022</asp:ListItem><asp:ListItem>RS2005</asp:ListItem><asp:ListItem>RSAZURE</asp:ListItem>
        </asp:DropDownList>
      </FooterTemplate>
    </asp:TemplateColumn>
    <asp:TemplateColumn>
      <ItemTemplate>
        <asp:ImageButton ID="imgEdit" runat="server" CommandName="Edit" ImageUrl="~/images/edit.gif" AlternateText="Edit" />
        <asp:ImageButton ID="imgDelete" runat="server" CommandName="Delete" ImageUrl="~/images/delete.gif" AlternateText="Delete" />
      </ItemTemplate>
      <EditItemTemplate>
        <asp:LinkButton ID="cmdUpdate" runat="server" CommandName="Update" Text="Update" />
        <asp:LinkButton ID="cmdCancel" runat="server" CommandName="Cancel" Text="Cancel" />
        <asp:LinkButton ID="cmdTest" runat="server" CommandName="Test" Text="Test" />
      </EditItemTemplate>
      <FooterTemplate>
        <asp:LinkButton ID="cmdAdd" runat="server" CommandName="AddServer" Text="Add server" />
        <asp:LinkButton ID="cmdTest" runat="server" CommandName="Test" Text="Test" />
      </FooterTemplate>
    </asp:TemplateColumn>
  </Columns>
</asp:DataGrid>
<asp:LinkButton ID="cmdBack" runat="server" Text="Back" />
