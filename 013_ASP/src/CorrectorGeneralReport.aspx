<%@ Page Language="C#" MasterPageFile="~/Filtered.master" AutoEventWireup="true" CodeBehind="CorrectorGeneralReport.aspx.cs" Inherits="CorrectorGeneralReport" Theme="DefaultTheme" meta:resourcekey="PAGE_NAME" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<%@ Register Src="~/TableHeader.ascx" TagName="TableHeader" TagPrefix="uc" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MainContent" runat="server">
    <table cellpadding="0" cellspacing="0"><tr>
        <td><asp:Button ID="btnSave" runat="server" Text="Save" SkinID="ButtonInRow" OnClick="Save" meta:resourcekey="SAVE_BUTTON" /></td>
        <td width="2"></td>
        <td><asp:Button ID="btnPrintVersion" runat="server" Text="Print version" SkinID="ButtonInRow" OnClick="PrintVersion" meta:resourcekey="PRINT_VERSION_BUTTON" /></td>
    </tr></table>
    <br />
    <uc:RoundedHeader ID="roundedHeader" runat="server" />
    <asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel">
        <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
            <uc:TableHeader ID="tableHeader" runat="server" Text="Correctors:" meta:resourcekey="CORRECTOR_LIST_HEADER" />
        </asp:Panel>
        <asp:GridView ID="correctorsView" runat="server" DataSourceID="correctorsSource" AutoGenerateColumns="False" AllowPaging="True" AllowSorting="True"
            Width="100%" CellPadding="4" EmptyDataText="No data" OnRowCreated="RowCreated" OnSorted="ViewSorted">
            <Columns>
                <asp:TemplateField HeaderText="Operator" SortExpression="UserName" meta:resourcekey="GRID_FIELD_OPERATOR">
                    <ItemTemplate><asp:Label ID="lblUserName" runat="server" Text='<%# HttpUtility.HtmlEncode(SqlDBManager.GetUserFullName(Convert.ToString(Eval("UserName")))) %>'></asp:Label></ItemTemplate>
                    <ItemStyle HorizontalAlign="Left" />
                </asp:TemplateField>
                <asp:BoundField DataField="TaskCount" HeaderText="Tasks" SortExpression="TaskCount" meta:resourcekey="GRID_FIELD_TASK_COUNT" />
                <asp:TemplateField HeaderText="Total time" SortExpression="TotalTime" meta:resourcekey="GRID_FIELD_TOTAL_TIME">
                    <ItemTemplate><asp:Label ID="lblTotalTime" runat="server" Text='<%# Utility.GetTimeInHours(Convert.ToInt32(Eval("TotalTime"))) %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Documents (pages)" meta:resourcekey="GRID_FIELD_DOCCOUNT">
                    <ItemTemplate><asp:Label ID="lblDocCount" runat="server" Text='<%# Convert.ToInt32(Eval("DocCount")) + " (" + Convert.ToInt32(Eval("PageCount")) + ")" %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="RuleErrors" HeaderText="Rule errors" meta:resourcekey="GRID_FIELD_RULE_ERRORS" />
                <asp:BoundField DataField="RuleWarnings" HeaderText="Rule warnings" meta:resourcekey="GRID_FIELD_RULE_WARNINGS" />
                <asp:BoundField DataField="AssemblingErrors" HeaderText="Assembling errors" meta:resourcekey="GRID_FIELD_ASSEMBLING_ERRORS" />
                <asp:TemplateField HeaderText="Speed" meta:resourcekey="GRID_FIELD_SPEED">
                    <ItemTemplate><asp:Label ID="lblSpeed" runat="server" Text='<%# Utility.GetProcessingSpeed(Convert.ToInt32(Eval("TotalTime")), Convert.ToInt32(Eval("PageCount"))) %>'></asp:Label></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </asp:Panel>
    <asp:SqlDataSource ID="correctorsSource" runat="server" SelectCommandType="StoredProcedure" OnSelecting="DataSelecting">
        <SelectParameters>
            <asp:Parameter Name="dateFrom" Type="DateTime" />
            <asp:Parameter Name="dateTo" Type="DateTime" />
        </SelectParameters>
    </asp:SqlDataSource>
</asp:Content>
