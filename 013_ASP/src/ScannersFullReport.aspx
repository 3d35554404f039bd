<%@ Page Title="Полный отчет по операторам сканирования" Language="C#" MasterPageFile="Filtered.master"  AutoEventWireup="true"
    CodeBehind="ScannersFullReport.aspx.cs" Inherits="ScannersFullReport"
    MaintainScrollPositionOnPostBack="true"
    UICulture="auto" meta:resourcekey="PAGE_NAME" %>

<%@ Register src="TableHeader.ascx" tagname="tableheader" tagprefix="uc5" %>
<%@ Register src="RoundedHeader.ascx" tagname="roundedheader" tagprefix="uc4" %>

<asp:Content ID="Content1" ContentPlaceHolderID="MainContent" Runat="Server">
<table cellspacing="0" cellpadding="0"><tr>
        <td>
            <asp:Button ID="btnSave" Runat="server" Text="Save" CausesValidation="false" Visible="true" UseSubmitBehavior="false" OnClick="Save" meta:resourcekey="SAVE_BUTTON"/>
        </td>
        <td width="2"></td>
        <td>
            <asp:Button ID="btnPrintVersion" Runat="server" Text="Print version" UseSubmitBehavior="false" CausesValidation="false" 
                Visible="true" onclick="PrintVersion" meta:resourcekey="PRINT_VERSION_BUTTON" />
        </td>
    </tr></table>
    <br />
    <br />
    <uc4:roundedheader ID="roundedHeader" runat="server" />
    <asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel">
        <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
            <uc5:tableheader ID="tableHeader" runat="server" Text="Полный отчет по операторам сканирования:" meta:resourcekey="SCANNERS_FULL_REPORT_HEADER" />
        </asp:Panel>
        <asp:GridView ID="scannersView" SkinID="TableGridView" runat="server" AllowSorting="True" DataSourceID="scannersSource" AutoGenerateColumns="False"
         CellPadding="4" Width="100%" AllowPaging="False" EnableViewState="false" OnRowCreated="RowCreated" OnSorted="ViewSorted">
            <Columns>
            <asp:TemplateField HeaderText="Operator" ItemStyle-HorizontalAlign="Left" SortExpression="" meta:resourcekey="GRID_FIELD_OPERATOR">
                <ItemTemplate>
                    <asp:Label ID="lblUserName" runat="server" Text='<%# HttpUtility.HtmlEncode(SqlDBManager.GetUserFullName(Convert.ToString(Eval("Name"))))%>' />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="BatchType" HeaderText="BatchType"
                ItemStyle-HorizontalAlign="Left" SortExpression="BatchType" meta:resourcekey="GRID_FIELD_BATCH_TYPE" />
            <asp:BoundField DataField="Batch" HeaderText="BatchName"
                ItemStyle-HorizontalAlign="Left" SortExpression="Batch" meta:resourcekey="GRID_FIELD_BATCH_NAME" />
            <asp:BoundField DataField="PageCount" HeaderText="PageCount"
                ItemStyle-HorizontalAlign="Right" SortExpression="PageCount" meta:resourcekey="GRID_FIELD_PAGE_COUNT" />
            </Columns>
                <EmptyDataTemplate>
                    <%# GetLocalResourceObject("MSG_NO_SCANNERS_TASKS")%>
                </EmptyDataTemplate>
        </asp:GridView>
    </asp:Panel>
    <asp:SqlDataSource ID="scannersSource"
        SelectCommand="EventLog_GetScanningReport" 
        SelectCommandType="StoredProcedure" 
        runat="server" EnableViewState="false" 
        onselecting="DataSelecting">
        <SelectParameters>
            <asp:Parameter Name="userId" Type="DBNull" />
            <asp:Parameter Name="dateFrom" Type="DBNull" />
            <asp:Parameter Name="dateTo" Type="DBNull" />
            <asp:Parameter Name="batchTypeId" Type="DBNull" />
        </SelectParameters>
    </asp:SqlDataSource>
</asp:Content>
