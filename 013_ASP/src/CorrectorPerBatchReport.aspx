<%@ Page Language="C#" MasterPageFile="Filtered.master" CodeBehind="CorrectorPerBatchReport.aspx.cs" Inherits="CorrectorPerBatchReport" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<%@ Register Src="~/TableHeader.ascx" TagName="TableHeader" TagPrefix="uc" %>

<asp:Content ID="dataContent" ContentPlaceHolderID="MainContent" runat="server">
    <table cellspacing="0" cellpadding="0"><tr>
        <td>
            <asp:Button ID="btnSave" runat="server" Text="Save" CausesValidation="false" UseSubmitBehavior="false" OnClick="Save" meta:resourcekey="SAVE_BUTTON" />
        </td>
        <td width="2"></td>
        <td>
            <asp:Button ID="btnPrintVersion" runat="server" Text="Print version" UseSubmitBehavior="false" CausesValidation="false" OnClick="PrintVersion" meta:resourcekey="PRINT_VERSION_BUTTON" />
        </td>
    </tr></table>
    <br />
    <br />
    <uc:RoundedHeader ID="roundedHeader" runat="server" />
    <asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel">
        <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
            <uc:TableHeader ID="tableHeader" runat="server" Text="Полный отчет по операторам верификации:" meta:resourcekey="VERIFICATOR_BATCH_REPORT_HEADER" />
        </asp:Panel>
        <asp:GridView ID="verificatorsView" runat="server" AllowSorting="True" DataSourceID="verificatorsSource"
            AutoGenerateColumns="False" CellPadding="4" Width="100%" AllowPaging="True" EnableViewState="False"
            OnRowCreated="RowCreated" OnSorted="ViewSorted">
            <EmptyDataTemplate>
                <%# GetLocalResourceObject("MSG_NO_CORRECTED_TASKS") %>
            </EmptyDataTemplate>
            <Columns>
                <asp:TemplateField HeaderText="Operator" SortExpression="UserName" meta:resourcekey="GRID_FIELD_OPERATOR">
                    <ItemStyle HorizontalAlign="Left" />
                    <ItemTemplate>
                        <asp:Label ID="lblUserName" runat="server" Text='<%# HttpUtility.HtmlEncode(SqlDBManager.GetUserFullName(Convert.ToString(Eval("UserName")))) %>'></asp:Label>
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="BatchType" HeaderText="BatchType" SortExpression="BatchType">
                    <ItemStyle HorizontalAlign="Left" />
                </asp:BoundField>
                <asp:BoundField DataField="BatchName" HeaderText="BatchName" SortExpression="BatchName" meta:resourcekey="GRID_FIELD_BATCH_NAME">
                    <ItemStyle HorizontalAlign="Left" />
                </asp:BoundField>
                <asp:BoundField DataField="DocumentCount" HeaderText="DocumentCount" SortExpression="DocumentCount">
                    <ItemStyle HorizontalAlign="Right" />
                </asp:BoundField>
                <asp:BoundField DataField="PageCount" HeaderText="PageCount" SortExpression="PageCount">
                    <ItemStyle HorizontalAlign="Right" />
                </asp:BoundField>
                <asp:TemplateField HeaderText="TotalTime" SortExpression="TotalTime" meta:resourcekey="GRID_FIELD_TOTAL_TIME">
                    <ItemStyle HorizontalAlign="Center" />
                    <ItemTemplate>
                        <asp:Label ID="lblTotalTime" runat="server" Text='<%# Utility.GetTimeInHours(Convert.ToInt32(Eval("TotalTime"))) %>'></asp:Label>
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </asp:Panel>
    <asp:SqlDataSource ID="verificatorsSource" runat="server" SelectCommand="EventLog_GetCorrectorsBatchReport"
        SelectCommandType="StoredProcedure" OnSelecting="DataSelecting">
        <SelectParameters>
            <asp:Parameter Name="userId" Type="DBNull" />
            <asp:Parameter Name="dateFrom" Type="DBNull" />
            <asp:Parameter Name="dateTo" Type="DBNull" />
            <asp:Parameter Name="batchTypeId" Type="DBNull" />
        </SelectParameters>
    </asp:SqlDataSource>
</asp:Content>
