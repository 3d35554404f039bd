<%@ Page Language="C#" MasterPageFile="Filtered.master" AutoEventWireup="true" CodeBehind="VerificatorsFullReport.aspx.cs" Inherits="VerificatorsFullReport" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>
<%@ MasterType TypeName="FilteredPage" %>
<%@ Register Src="RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc1" %>
<%@ Register Src="TableHeader.ascx" TagName="TableHeader" TagPrefix="uc2" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MainContent" runat="server">
    <table cellspacing="0" cellpadding="0"><tr>
        <td>
            <asp:Button ID="btnSave" runat="server" Text="Save" CausesValidation="False" UseSubmitBehavior="False" OnClick="Save" meta:resourcekey="SAVE_BUTTON" />
        </td>
        <td width="2"></td>
        <td>
            <asp:Button ID="btnPrintVersion" runat="server" Text="Print version" UseSubmitBehavior="False" CausesValidation="False" OnClick="PrintVersion" meta:resourcekey="PRINT_VERSION_BUTTON" />
        </td>
    </tr></table>
    <br />
    <br />
    <uc1:RoundedHeader ID="roundedHeader" runat="server" />
    <asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel">
        <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
            <uc2:TableHeader ID="tableHeader" runat="server" Text="Полный отчет по операторам верификации:" meta:resourcekey="VERIFICATOR_FULL_REPORT_HEADER" />
        </asp:Panel>
        <asp:GridView ID="verificatorsView" runat="server" AllowSorting="True" DataSourceID="verificatorsSource"
            AutoGenerateColumns="False" CellPadding="4" Width="100%" AllowPaging="True" EnableViewState="False"
            OnRowCreated="RowCreated" OnSorted="ViewSorted">
            <EmptyDataTemplate>
                <%# GetLocalResourceObject("MSG_NO_VERIFIED_TASKS") %>
            </EmptyDataTemplate>
            <Columns>
                <asp:TemplateField HeaderText="Operator" SortExpression="UserName" meta:resourcekey="GRID_FIELD_OPERATOR">
                    <ItemStyle HorizontalAlign="Left" />
                    <ItemTemplate>
                        <asp:Label ID="lblUserName" runat="server" Text='<%# HttpUtility.HtmlEncode(SqlDBManager.GetUserFullName(Convert.ToString(Eval("UserName")))) %>'></asp:Label>
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="TaskId" HeaderText="TaskId" SortExpression="TaskId" meta:resourcekey="GRID_FIELD_TASKID">
                    <ItemStyle HorizontalAlign="Center" />
                </asp:BoundField>
                <asp:BoundField DataField="BatchName" HeaderText="BatchName" SortExpression="BatchName" meta:resourcekey="GRID_FIELD_BATCH_NAME">
                    <ItemStyle HorizontalAlign="Left" />
                </asp:BoundField>
                <asp:TemplateField HeaderText="TotalTime" SortExpression="TotalTime" meta:resourcekey="GRID_FIELD_TOTAL_TIME">
                    <ItemStyle HorizontalAlign="Center" />
                    <ItemTemplate>
                        <asp:Label ID="lblTotalTime" runat="server" Text='<%# Utility.GetTimeInHours(Convert.ToInt32(Eval("TotalTime"))) %>'></asp:Label>
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="DocPageCount" meta:resourcekey="GRID_FIELD_DOCCOUNT">
                    <ItemStyle HorizontalAlign="Center" />
                    <ItemTemplate>
                        <asp:Label ID="lblDocCount" runat="server" Text='<%# Convert.ToInt32(Eval("DocumentCount")).ToString() + " (" + Convert.ToInt32(Eval("PageCount")).ToString() + ")" %>'></asp:Label>
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="UncertainSymbolCount" HeaderText="UncertainSymbolCount" meta:resourcekey="GRID_FIELD_UNCERTAIN_SYMBOLS">
                    <ItemStyle HorizontalAlign="Center" />
                </asp:BoundField>
                <asp:TemplateField HeaderText="Speed" meta:resourcekey="GRID_FIELD_SPEED">
                    <ItemStyle HorizontalAlign="Center" />
                    <ItemTemplate>
                        <asp:Label ID="lblSpeed" runat="server" Text='<%# Utility.GetProcessingSpeed(Convert.ToInt32(Eval("TotalTime")), Convert.ToInt32(Eval("PageCount"))) %>'></asp:Label>
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </asp:Panel>
    <asp:SqlDataSource ID="verificatorsSource" runat="server" SelectCommand="EventLog_GetVerificatorsFullReport"
        SelectCommandType="StoredProcedure" OnSelecting="DataSelecting">
        <SelectParameters>
            <asp:Parameter Name="userId" Type="DBNull" />
            <asp:Parameter Name="dateFrom" Type="DBNull" />
            <asp:Parameter Name="dateTo" Type="DBNull" />
        </SelectParameters>
    </asp:SqlDataSource>
</asp:Content>
