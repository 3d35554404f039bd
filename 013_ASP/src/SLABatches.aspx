<%@ Page Language="C#" MasterPageFile="Filtered.master" AutoEventWireup="true" CodeBehind="SLABatches.aspx.cs" Inherits="SLABatches" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<%@ Register Src="~/TableHeader.ascx" TagName="TableHeader" TagPrefix="uc" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MainContent" runat="server">
    <table cellspacing="0" cellpadding="0">
        <tr>
            <td>
                <asp:Button ID="btnSave" runat="server" Text="Save" UseSubmitBehavior="false" CausesValidation="false" OnClick="Save" meta:resourcekey="SAVE_SLABATCHS" />
            </td>
            <td width="2">
            </td>
            <td>
                <asp:Button ID="btnPrintVersion" runat="server" Text="Print version" Visible="false" CausesValidation="false" UseSubmitBehavior="false" OnClick="PrintVersion" meta:resourcekey="PRINT_VERSION_BUTTON" />
            </td>
        </tr>
    </table>
    <br />
    <br />
    <uc:RoundedHeader ID="roundedHeader" runat="server" />
    <asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel">
        <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
            <uc:TableHeader ID="tableHeader" runat="server" Text="Задания:" meta:resourcekey="SLABATCHS_LIST_HEADER" />
        </asp:Panel>
        <asp:GridView ID="slaBatchsView" runat="server" DataSourceID="slaBatchsSource" PageSize="20" DataKeyNames="Id"
            AllowSorting="true" AutoGenerateColumns="false" CellPadding="4" AllowPaging="true" Width="100%"
            OnRowCreated="RowCreated" OnSorted="ViewSorted">
            <EmptyDataTemplate>
                <%# Utility.IIF(slaBatchsView.EmptyDataText, GetLocalResourceString("MSG_NO_SLABATCHS").ToString()) %>
            </EmptyDataTemplate>
            <Columns>
                <asp:BoundField DataField="Id" HeaderText="Id" ItemStyle-HorizontalAlign="Center" SortExpression="Id" meta:resourcekey="GRID_FIELD_BATCH_NUMBER" />
                <asp:TemplateField HeaderText="Batch name" SortExpression="BatchName" ItemStyle-HorizontalAlign="Left" meta:resourcekey="GRID_FIELD_NAME">
                    <ItemTemplate>
                        <asp:Label ID="lblBatchName" runat="server" Text='<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("BatchName"))) %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Priority" ItemStyle-HorizontalAlign="Left" SortExpression="Priority" meta:resourcekey="GRID_FIELD_PRIORITY">
                    <ItemTemplate>
                        <asp:Label ID="lblPriority" runat="server" Text='<%# ResourceHelper.LoadPriorityName(Convert.ToInt32(Eval("Priority"))) %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="SLA end of processing" SortExpression="SLAEndOfProcessing" ItemStyle-HorizontalAlign="Left" meta:resourcekey="GRID_FIELD_END_OF_PROCESSING">
                    <ItemTemplate>
                        <asp:Label ID="lblSLAEndOfProcessing" runat="server" Text='<%# Convert.ToString(Eval("SLAEndOfProcessing")) %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Expire" SortExpression="ExpireTime" ItemStyle-HorizontalAlign="Left" meta:resourcekey="GRID_FIELD_EXPIRE_TIME">
                    <ItemTemplate>
                        <asp:Label ID="lblExpireTime" runat="server" Text='<%# new TimeSpan(0, 0, Convert.ToInt32(Eval("ExpireTime"))).ToString() %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Elapsed end of processing" SortExpression="ElapsedEndOfProcessing" ItemStyle-HorizontalAlign="Left" meta:resourcekey="GRID_FIELD_ELAPSED_END_TIME">
                    <ItemTemplate>
                        <asp:Label ID="lblElapsedEndOfProcessing" runat="server" Text='<%# Convert.ToString(Eval("ElapsedEndOfProcessing")) %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Stage name" SortExpression="StageType" ItemStyle-HorizontalAlign="Left" meta:resourcekey="GRID_FIELD_STAGE">
                    <ItemTemplate>
                        <asp:Label ID="lblStage" runat="server" Text='<%# ResourceHelper.LoadNonEmptyStageName(Convert.ToInt32(Eval("StageType")), HttpUtility.HtmlEncode(Convert.ToString(Eval("StageName")))) %>' />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Stage time" ItemStyle-HorizontalAlign="Center" SortExpression="StageTime" meta:resourcekey="GRID_FIELD_STAGE_TIME">
                    <ItemTemplate>
                        <asp:Label ID="lblStageTime" runat="server" Text='<%# new TimeSpan(0, 0, Convert.ToInt32(Eval("StageTime"))).ToString() %>' />
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </asp:Panel>
    <asp:SqlDataSource ID="slaBatchsSource" runat="server" SelectCommand="SLA_GetExpireBatchsList" SelectCommandType="StoredProcedure"
        OnSelecting="DataSelecting" OnSelected="slaBatchsSource_Selected">
        <SelectParameters>
            <asp:Parameter Name="projectId" Type="Int32" DefaultValue="-1" />
            <asp:Parameter Name="batchTypeId" Type="DBNull" />
            <asp:Parameter Name="stageType" Type="DBNull" />
            <asp:Parameter Name="batchName" Type="DBNull" />
        </SelectParameters>
    </asp:SqlDataSource>
    <br />
    <br />    
</asp:Content>
