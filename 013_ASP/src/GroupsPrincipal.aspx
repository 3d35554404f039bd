<%@ Page Language="C#" MasterPageFile="~/Project.master" AutoEventWireup="true" CodeBehind="GroupsPrincipal.aspx.cs" Inherits="GroupsPrincipal" Theme="DefaultTheme" ViewStateEncryptionMode="Never" meta:resourcekey="PAGE_NAME" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<%@ Register Src="~/PrincipalImport.ascx" TagName="PrincipalImport" TagPrefix="uc" %>
<%@ Register Src="~/PrincipalUsers.ascx" TagName="PrincipalUsers" TagPrefix="uc" %>
<%@ Register Src="~/PrincipalRoles.ascx" TagName="PrincipalRoles" TagPrefix="uc" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="ProjectContent" runat="server">
    <ajaxToolkit:ToolkitScriptManager ID="mainScriptManager" runat="server" EnablePartialRendering="true" />
    <script type="text/javascript">
        function checkGroup(btnDeleteId) {
            var gridRef = document.getElementById('<%= groupsView.ClientID %>');
            var anyChecked = false;
            for (var r = 1; gridRef && r < gridRef.rows.length; r++) {
                var inputs = gridRef.rows[r].getElementsByTagName('input');
                for (var i = 0; i < inputs.length; i++)
                    if (inputs[i].type == 'checkbox' && inputs[i].checked) anyChecked = true;
            }
            document.getElementById(btnDeleteId).disabled = !anyChecked;
        }
        function checkAllGroup(btnDeleteId, selectAllId) {
            var gridRef = document.getElementById('<%= groupsView.ClientID %>');
            var isChecked = document.getElementById(selectAllId).checked;
            for (var r = 1; gridRef && r < gridRef.rows.length; r++) {
                var inputs = gridRef.rows[r].getElementsByTagName('input');
                for (var i = 0; i < inputs.length; i++)
                    if (inputs[i].type == 'checkbox' && !inputs[i].disabled) inputs[i].checked = isChecked;
            }
            checkGroup(btnDeleteId);
        }
    </script>
    <uc:RoundedHeader ID="roundedHeader" runat="server" />
    <asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel">
        <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
            <asp:Label ID="Label4" runat="server" Text="Name:" meta:resourcekey="NAME_LABEL"></asp:Label>
            <asp:TextBox ID="txtName" runat="server"></asp:TextBox>
            <asp:Button ID="btnSeek" runat="server" Text="Search" OnClick="btnSeek_Click" SkinID="ButtonInRow" meta:resourcekey="SEEK_BUTTON" />
            <asp:Button ID="btnNew" runat="server" Text="New..." OnClick="btnNew_Click" SkinID="ButtonInRow" meta:resourcekey="NEW_BUTTON" />
            <uc:PrincipalImport ID="Import" runat="server" OnImportOkEvent="Import_OnImportOkEvent" />
            <asp:Button ID="btnDelete" runat="server" Text="Delete" OnClick="btnDelete_Click" SkinID="ButtonInRow" meta:resourcekey="DELETE_BUTTON" />
        </asp:Panel>
        <asp:GridView ID="groupsView" runat="server" DataSourceID="groupsSource" DataKeyNames="Id" AutoGenerateColumns="False"
            AllowPaging="True" AllowSorting="True" PageSize="20" Width="100%" CellPadding="4" OnRowCreated="RowCreated"
            EmptyDataText="No groups" meta:resourcekey="GROUPS_VIEW">
            <Columns>
                <asp:TemplateField>
                    <HeaderTemplate><asp:CheckBox ID="chkSelectAll" runat="server" /></HeaderTemplate>
                    <ItemTemplate><asp:CheckBox ID="chkDelete" runat="server" /></ItemTemplate>
                    <ItemStyle HorizontalAlign="Center" Width="30px" />
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Name" SortExpression="Name" HeaderText="Name" meta:resourcekey="GRID_FIELD_NAME">
                    <ItemTemplate><a href='GroupPrincipal.aspx?Id=<%# Eval("Id") %>'><%# HttpUtility.HtmlEncode(Convert.ToString(Eval("Name"))) %></a></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="FullName" HeaderText="Description" SortExpression="FullName" meta:resourcekey="GRID_FIELD_DESCRIPTION" />
                <asp:TemplateField HeaderText="Users" meta:resourcekey="GRID_FIELD_USERS">
                    <ItemTemplate><uc:PrincipalUsers ID="principalUsers" runat="server" PrincipalId='<%# Convert.ToInt32(Eval("Id")) %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Roles" meta:resourcekey="GRID_FIELD_ROLES">
                    <ItemTemplate><uc:PrincipalRoles ID="principalRoles" runat="server" PrincipalId='<%# Convert.ToInt32(Eval("Id")) %>' /></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </asp:Panel>
    <asp:SqlDataSource ID="groupsSource" runat="server" SelectCommand="Group_GetGroups" SelectCommandType="StoredProcedure" OnSelecting="DataSelecting" CancelSelectOnNullParameter="false">
        <SelectParameters>
            <asp:Parameter Name="name" Type="String" />
        </SelectParameters>
    </asp:SqlDataSource>
</asp:Content>
