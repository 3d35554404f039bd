<%@ Page Language="C#" MasterPageFile="~/Filtered.master" AutoEventWireup="true" CodeBehind="MonitoringEventLog.aspx.cs" Inherits="MonitoringEventLog" Theme="DefaultTheme" meta:resourcekey="PAGE_NAME" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<%@ Register Src="~/TableHeader.ascx" TagName="TableHeader" TagPrefix="uc" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MainContent" runat="server">
    <table cellpadding="0" cellspacing="0"><tr>
        <td><asp:Button ID="btnSave" runat="server" Text="Save" SkinID="ButtonInRow" OnClick="Save" meta:resourcekey="SAVE_BUTTON" /></td>
        <td width="2"></td>
        <td><asp:Button ID="btnPrintVersion" runat="server" Text="Print version" SkinID="ButtonInRow" OnClick="PrintVersion" meta:resourcekey="PRINT_VERSION_BUTTON" /></td>
        <td width="2"></td>
        <td><asp:Button ID="btnDeleteAll" runat="server" Text="Delete all" SkinID="ButtonInRow" OnClick="DeleteAll" meta:resourcekey="DELETE_ALL_BUTTON" /></td>
    </tr></table>
    <br />
    <uc:RoundedHeader ID="roundedHeader" runat="server" />
    <asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel">
        <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
            <uc:TableHeader ID="tableHeader" runat="server" Text="Events:" meta:resourcekey="EVENT_LIST_HEADER" />
        </asp:Panel>
        <asp:GridView ID="eventsView" runat="server" DataSourceID="eventsSource" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True"
            Width="100%" CellPadding="4" EmptyDataText="No events" OnRowCreated="RowCreated" OnSorted="ViewSorted" meta:resourcekey="EVENTS_VIEW">
            <Columns>
                <asp:BoundField DataField="Id" HeaderText="Id" SortExpression="EventLog.Id" meta:resourcekey="GRID_FIELD_ID" />
                <asp:TemplateField HeaderText="Date" SortExpression="EventLog.Date" meta:resourcekey="GRID_FIELD_DATE">
                    <ItemTemplate><asp:Label ID="lblDate" runat="server" Text='<%# Eval("Date") %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Type" SortExpression="EventLog.EventType" meta:resourcekey="GRID_FIELD_TYPE">
                    <ItemTemplate>
                        <asp:Image ID="imgType" runat="server" ImageUrl='<%# Utility.GetEventImageUrl(Convert.ToInt32(Eval("EventType"))) %>' />
                        <asp:Label ID="lblType" runat="server" Text='<%# HttpUtility.HtmlEncode(ResourceHelper.LoadEventName(Convert.ToInt32(Eval("EventType")))) %>'></asp:Label>
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Comment" meta:resourcekey="GRID_FIELD_COMMENT">
                    <ItemTemplate><asp:Label ID="lblComment" runat="server" Text='<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("Comment"))) %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="User" SortExpression="UserName" meta:resourcekey="GRID_FIELD_USER">
                    <ItemTemplate><asp:Label ID="lblUserName" runat="server" Text='<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("UserName"))) %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="Workstation" HeaderText="Workstation" meta:resourcekey="GRID_FIELD_WORKSTATION" />
                <asp:TemplateField HeaderText="Role" meta:resourcekey="GRID_FIELD_ROLE">
                    <ItemTemplate><asp:Label ID="lblRole" runat="server" Text='<%# HttpUtility.HtmlEncode(ResourceHelper.LoadRoleName(Convert.ToInt32(Eval("RoleType")), Convert.ToString(Eval("RoleName")))) %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Batch Id" SortExpression="EventLog.BatchId" meta:resourcekey="GRID_FIELD_BATCH_ID">
                    <ItemTemplate><asp:Label ID="lblBatchId" runat="server" Text='<%# Eval("BatchId") %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="BatchName" HeaderText="Batch name" HtmlEncode="true" meta:resourcekey="GRID_FIELD_BATCH_NAME" />
                <asp:TemplateField HeaderText="Stage from" meta:resourcekey="GRID_FIELD_STAGE_FROM">
                    <ItemTemplate><asp:Label ID="lblStageFrom" runat="server" Text='<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("StageFromName"))) %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Stage to" meta:resourcekey="GRID_FIELD_STAGE_TO">
                    <ItemTemplate><asp:Label ID="lblStageTo" runat="server" Text='<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("StageToName"))) %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </asp:Panel>
    <asp:ObjectDataSource ID="eventsSource" runat="server" TypeName="SortedRows" SelectMethod="GetSortedEvents" SelectCountMethod="GetEventsCount"
        EnablePaging="True" StartRowIndexParameterName="startRow" MaximumRowsParameterName="rowCount" SortParameterName="sortExpr" OnSelected="DataSelected">
        <SelectParameters>
            <asp:Parameter Name="connString" Type="String" />
            <asp:Parameter Name="projectId" Type="String" />
            <asp:Parameter Name="eventType" />
            <asp:Parameter Name="userId" />
            <asp:Parameter Name="roleType" />
            <asp:Parameter Name="dateFrom" />
            <asp:Parameter Name="dateTo" />
            <asp:Parameter Name="batchId" />
            <asp:Parameter Name="documentId" />
            <asp:Parameter Name="projectAssociate" DefaultValue="0" />
        </SelectParameters>
    </asp:ObjectDataSource>
</asp:Content>
