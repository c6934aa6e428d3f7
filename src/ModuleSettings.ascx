<%@ Control Inherits="MELVANIA.Modules.SSRS.ModuleSettings" AutoEventWireup="false" %>
<%@ Register TagPrefix="dnn" Namespace="DotNetNuke.UI.UserControls" Assembly="DotNetNuke" %>
<asp:Table ID="Table1" runat="server">
  <asp:TableRow ID="TableRowc1" runat="server">
    <asp:TableCell ID="TableCell1" runat="server">
      <dnn:LabelControl ID="lblReportServer" runat="server" Text="Report server" />
    </asp:TableCell>
    <asp:TableCell ID="TableCell2" runat="server">
      <asp:DropDownList ID="cmbReportServer" runat="server" AutoPostBack="true" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow2" runat="server">
    <asp:TableCell ID="TableCell3" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell4" runat="server">
      <asp:Label ID="lblMessage" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow3" runat="server">
    <asp:TableCell ID="TableCell5" runat="server">
      <dnn:LabelControl ID="lblFolder" runat="server" Text="Folder" />
    </asp:TableCell>
    <asp:TableCell ID="TableCell6" runat="server">
      <asp:DropDownList ID="cmbFolder" runat="server" AutoPostBack="true" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow4" runat="server">
    <asp:TableCell ID="TableCell7" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell8" runat="server">
      <asp:CheckBox ID="chkAllowSelection" runat="server" Text="Allow selection" AutoPostBack="true" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow5" runat="server">
    <asp:TableCell ID="TableCell9" runat="server">
      <dnn:LabelControl ID="lblReport" runat="server" Text="Report" />
    </asp:TableCell>
    <asp:TableCell ID="TableCell10" runat="server">
      <asp:DropDownList ID="cmbReport" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow6" runat="server">
    <asp:TableCell ID="TableCell11" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell12" runat="server">
      <asp:CheckBox ID="chkShowTableNavigation" runat="server" Text="Show table navigation" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow7" runat="server">
    <asp:TableCell ID="TableCell13" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell14" runat="server">
      <asp:CheckBox ID="chkDisplayFolderName" runat="server" Text="Display folder name" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow8" runat="server">
    <asp:TableCell ID="TableCell15" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell16" runat="server">
      <asp:CheckBox ID="chkDisplayReportName" runat="server" Text="Display report name" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow9" runat="server">
    <asp:TableCell ID="TableCell17" runat="server">
      <dnn:LabelControl ID="lblViewerOptions" runat="server" Text="Viewer options" />
    </asp:TableCell>
    <asp:TableCell ID="TableCell18" runat="server">
      <asp:CheckBox ID="chkAutoExport" runat="server" Text="Auto export" AutoPostBack="true" />
      <asp:DropDownList ID="cmbExportFormat" runat="server">
        <asp:ListItem>PDF</asp:ListItem>
        <asp:ListItem>EXCEL</asp:ListItem>
        <asp:ListItem>WORD</asp:ListItem>
        <asp:ListItem>HTML4.0</asp:ListItem>
        <asp:ListItem>MHTML</asp:ListItem>
        <asp:ListItem>IMAGE</asp:ListItem>
        <asp:ListItem>CSV</asp:ListItem>
        <asp:ListItem>XML</asp:ListItem>
      </asp:DropDownList>
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="rowExportFileName" runat="server">
    <asp:TableCell ID="TableCell25" runat="server">
      <dnn:LabelControl ID="lblExportFileName" runat="server" Text="Export file name" />
    </asp:TableCell>
    <asp:TableCell ID="TableCell26" runat="server">
      <asp:TextBox ID="txtExportFileName" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="rowExportWarning" runat="server">
    <asp:TableCell ID="TableCell19" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell20" runat="server">
      <asp:Label ID="lblExportWarning" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="rowOpenNewWindow" runat="server">
    <asp:TableCell ID="TableCell21" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell22" runat="server">
      <asp:CheckBox ID="chkNewWindow" runat="server" Text="New window" AutoPostBack="true" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="rowOpenNewWindowSettings" runat="server">
    <asp:TableCell ID="TableCell23" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell24" runat="server">
      <asp:Table ID="Table2" runat="server">
        <asp:TableRow ID="TableRowb10" runat="server">
          <asp:TableCell ID="TableCellb25" runat="server">
          </asp:TableCell>
        </asp:TableRow>
        <asp:TableRow ID="TableRowb11" runat="server">
          <asp:TableCell ID="TableCellb26" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb27" runat="server">
            <asp:TextBox ID="txtNewWindowWidth" runat="server" />
          </asp:TableCell>
          <asp:TableCell ID="TableCellb28" runat="server">
            <asp:CheckBox ID="chkNewWindowDisplayLocationBar" runat="server" Text="New window display location bar" />
          </asp:TableCell>
        </asp:TableRow>
        <asp:TableRow ID="TableRowb12" runat="server">
          <asp:TableCell ID="TableCellb29" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb30" runat="server">
            <asp:TextBox ID="txtNewWindowHeight" runat="server" />
          </asp:TableCell>
          <asp:TableCell ID="TableCellb31" runat="server">
            <asp:CheckBox ID="chkNewWindowDisplayStatusBar" runat="server" Text="New window display status bar" />
          </asp:TableCell>
        </asp:TableRow>
        <asp:TableRow ID="TableRowb13" runat="server">
          <asp:TableCell ID="TableCellb32" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb33" runat="server">
            <asp:TextBox ID="txtNewWindowTop" runat="server" />
          </asp:TableCell>
          <asp:TableCell ID="TableCellb34" runat="server">
            <asp:CheckBox ID="chkNewWindowDisplayMenuBar" runat="server" Text="New window display menu bar" />
          </asp:TableCell>
        </asp:TableRow>
        <asp:TableRow ID="TableRowb14" runat="server">
          <asp:TableCell ID="TableCellb35" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb1" runat="server">
            <asp:TextBox ID="txtNewWindowLeft" runat="server" />
          </asp:TableCell>
          <asp:TableCell ID="TableCellb2" runat="server">
            <asp:CheckBox ID="chkNewWindowDisplayScrollbars" runat="server" Text="New window display scrollbars" />
          </asp:TableCell>
        </asp:TableRow>
        <asp:TableRow ID="TableRowb1" runat="server">
          <asp:TableCell ID="TableCellb3" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb4" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb5" runat="server">
            <asp:CheckBox ID="chkNewWindowDisplayFullScreen" runat="server" Text="New window display full screen" />
          </asp:TableCell>
        </asp:TableRow>
        <asp:TableRow ID="TableRowb2" runat="server">
          <asp:TableCell ID="TableCellb6" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb7" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb8" runat="server">
            <asp:CheckBox ID="chkNewWindowResizable" runat="server" Text="New window resizable" />
          </asp:TableCell>
        </asp:TableRow>
        <asp:TableRow ID="TableRowb3" runat="server">
          <asp:TableCell ID="TableCellb9" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb10" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb11" runat="server">
            <asp:CheckBox ID="chkNewWindowDisplayToolbar" runat="server" Text="New window display toolbar" />
          </asp:TableCell>
        </asp:TableRow>
        <asp:TableRow ID="TableRowb15" runat="server">
          <asp:TableCell ID="TableCellb36" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb37" runat="server">
          </asp:TableCell>
          <asp:TableCell ID="TableCellb38" runat="server">
            <asp:CheckBox ID="chkNewWindowReuse" runat="server" Text="New window reuse" />
          </asp:TableCell>
        </asp:TableRow>
      </asp:Table>
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowe4" runat="server">
    <asp:TableCell ID="TableCelld12" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld13" runat="server">
      <asp:CheckBox ID="chkShowBack" runat="server" Text="Show back" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowe5" runat="server">
    <asp:TableCell ID="TableCelld14" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld15" runat="server">
      <asp:CheckBox ID="chkShowExport" runat="server" Text="Show export" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowe6" runat="server">
    <asp:TableCell ID="TableCelld16" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld17" runat="server">
      <asp:CheckBox ID="chkShowFind" runat="server" Text="Show find" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowe7" runat="server">
    <asp:TableCell ID="TableCelld18" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld19" runat="server">
      <asp:CheckBox ID="chkShowPageNav" runat="server" Text="Show page nav" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowe8" runat="server">
    <asp:TableCell ID="TableCelld20" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld21" runat="server">
      <asp:CheckBox ID="chkShowPrint" runat="server" Text="Show print" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowe9" runat="server">
    <asp:TableCell ID="TableCelld22" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld23" runat="server">
      <asp:CheckBox ID="chkShowRefresh" runat="server" Text="Show refresh" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowe10" runat="server">
    <asp:TableCell ID="TableCelld24" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld25" runat="server">
      <asp:CheckBox ID="chkShowZoom" runat="server" Text="Show zoom" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow11" runat="server">
    <asp:TableCell ID="TableCelld26" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld27" runat="server">
      <asp:CheckBox ID="chkPromptAreaCollapsed" runat="server" Text="Prompt area collapsed" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow12" runat="server">
    <asp:TableCell ID="TableCelld28" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld29" runat="server">
      <asp:CheckBox ID="chkShowParameterPrompts" runat="server" Text="Show parameter prompts" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow13" runat="server">
    <asp:TableCell ID="TableCelld30" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCelld31" runat="server">
      <asp:CheckBox ID="chkSizeToReportContent" runat="server" Text="Size to report content" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow14" runat="server">
    <asp:TableCell ID="TableCell32" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell33" runat="server">
      <asp:CheckBox ID="chkShowDocumentMapButton" runat="server" Text="Show document map button" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow15" runat="server">
    <asp:TableCell ID="TableCell34" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell35" runat="server">
      <asp:CheckBox ID="chkDocumentMapCollapsed" runat="server" Text="Document map collapsed" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow16" runat="server">
    <asp:TableCell ID="TableCellc1" runat="server">
      <dnn:LabelControl ID="lblDocumentMapWidth" runat="server" Text="Document map width" />
    </asp:TableCell>
    <asp:TableCell ID="TableCellc2" runat="server">
      <asp:TextBox ID="txtDocumentMapWidth" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow18" runat="server">
    <asp:TableCell ID="TableCell31" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell36" runat="server">
      <asp:CheckBox ID="chkForceModuleReportPermissions" runat="server" Text="Force module report permissions" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow1" runat="server">
    <asp:TableCell ID="TableCellc3" runat="server">
      <dnn:LabelControl ID="lblFilter" runat="server" Text="Filter" />
    </asp:TableCell>
    <asp:TableCell ID="TableCellc4" runat="server">
      <asp:TextBox ID="txtFilter" runat="server" />
      <dnn:LabelControl ID="lblFilterInclude" runat="server" Text="Filter include" />
      <asp:DropDownList ID="cmbFilterInclude" runat="server">
        <asp:ListItem Text="Include" Value="True" />
        <asp:ListItem Text="Exclude" Value="False" />
      </asp:DropDownList>
      <asp:Button ID="cmdValidate" runat="server" Text="Validate" />
      <asp:Label ID="lblFilterResult" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow17" runat="server">
    <asp:TableCell ID="TableCell29" runat="server">
      <dnn:LabelControl ID="lblPageTitle" runat="server" Text="Page title" />
    </asp:TableCell>
    <asp:TableCell ID="TableCell30" runat="server">
      <asp:TextBox ID="txtPageTitle" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowc3" runat="server">
    <asp:TableCell ID="TableCellc10" runat="server">
      <dnn:LabelControl ID="lblAsyncPostbackTimeout" runat="server" Text="Async postback timeout" />
    </asp:TableCell>
    <asp:TableCell ID="TableCellc11" runat="server">
      <asp:TextBox ID="txtAsyncPostbackTimeout" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowc4" runat="server">
    <asp:TableCell ID="TableCellc12" runat="server">
      <dnn:LabelControl ID="lblWidth" runat="server" Text="Width" />
    </asp:TableCell>
    <asp:TableCell ID="TableCellc13" runat="server">
      <asp:TextBox ID="txtWidth" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowc5" runat="server">
    <asp:TableCell ID="TableCellc14" runat="server">
      <dnn:LabelControl ID="lblHeight" runat="server" Text="Height" />
    </asp:TableCell>
    <asp:TableCell ID="TableCellc15" runat="server">
      <asp:TextBox ID="txtHeight" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowc6" runat="server">
    <asp:TableCell ID="TableCellc16" runat="server">
      <dnn:LabelControl ID="lblZoomMode" runat="server" Text="Zoom mode" />
    </asp:TableCell>
    <asp:TableCell ID="TableCellc17" runat="server">
      <asp:DropDownList ID="cmbZoomMode" runat="server" AutoPostBack="true">
        <asp:ListItem>FullPage</asp:ListItem>
        <asp:ListItem>PageWidth</asp:ListItem>
        <asp:ListItem>Percent</asp:ListItem>
      </asp:DropDownList>
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowc7" runat="server">
    <asp:TableCell ID="TableCellc18" runat="server">
      <dnn:LabelControl ID="lblZoomPercent" runat="server" Text="Zoom percent" />
    </asp:TableCell>
    <asp:TableCell ID="TableCellc19" runat="server">
      <asp:TextBox ID="txtZoomPercent" runat="server" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowc8" runat="server">
    <asp:TableCell ID="TableCellc20" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCellc21" runat="server">
      <asp:CheckBox ID="chkAllowPassUserInfo" runat="server" Text="Allow pass user info" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRow10" runat="server">
    <asp:TableCell ID="TableCell27" runat="server">
    </asp:TableCell>
    <asp:TableCell ID="TableCell28" runat="server">
      <asp:CheckBox ID="chkDisableQuerystring" runat="server" Text="Disable querystring" />
    </asp:TableCell>
  </asp:TableRow>
  <asp:TableRow ID="TableRowc9" runat="server">
    <asp:TableCell ID="TableCellc22" runat="server">
      <dnn:LabelControl ID="lblParms" runat="server" Text="Parms" />
    </asp:TableCell>
    <asp:TableCell ID="TableCellc23" runat="server">
      <asp:DataGrid ID="dgParms" runat="server" DataKeyField="ParmId" AutoGenerateColumns="false" ShowFooter="true">
        <Columns>
          <asp:TemplateColumn HeaderText="Parameter">
            <ItemTemplate><asp:Label ID="lblParmName" runat="server" Text='<%# Eval("ParmName") %>' /></ItemTemplate>
            <EditItemTemplate><asp:TextBox ID="txtEditParmName" runat="server" Text='<%# Eval("ParmName") %>' /></EditItemTemplate>
            <FooterTemplate><asp:TextBox ID="txtParmName" runat="server" /></FooterTemplate>
          </asp:TemplateColumn>
          <asp:TemplateColumn HeaderText="Value">
            <ItemTemplate><asp:Label ID="lblParmValue" runat="server" Text='<%# Eval("ParmValue") %>' /></ItemTemplate>
            <EditItemTemplate><asp:TextBox ID="txtEditParmValue" runat="server" Text='<%# Eval("ParmValue") %>' /></EditItemTemplate>
            <FooterTemplate><asp:TextBox ID="txtParmValue" runat="server" /></FooterTemplate>
          </asp:TemplateColumn>
          <asp:TemplateColumn>
            <ItemTemplate><asp:LinkButton ID="cmdEdit" runat="server" CommandName="Edit" Text="Edit" /> <asp:LinkButton ID="cmdDelete" runat="server" CommandName="Delete" Text="Delete" /></ItemTemplate>
            <EditItemTemplate><asp:LinkButton ID="cmdUpdateParm" runat="server" CommandName="Update" Text="Update" /> <asp:LinkButton ID="cmdCancelParm" runat="server" CommandName="Cancel" Text="Cancel" /></EditItemTemplate>
            <FooterTemplate><asp:LinkButton ID="cmdAddParm" runat="server" CommandName="AddParm" Text="Add" /></FooterTemplate>
          </asp:TemplateColumn>
        </Columns>
      </asp:DataGrid>
    </asp:TableCell>
  </asp:TableRow>
</asp:Table>
<asp:LinkButton ID="cmdUpdate" runat="server" Text="Update" />
<asp:LinkButton ID="cmdCancel" runat="server" Text="Cancel" />
