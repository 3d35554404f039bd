<%@ Page Language="C#" MasterPageFile="Filtered.master" AutoEventWireup="true" CodeFile="MonitoringTasks.aspx.cs" Inherits="MonitoringTasks" Title="Задания операторов" Culture="auto" meta:resourcekey="PAGE_NAME" UICulture="auto" Theme="DefaultTheme" %>

<%@ Register TagPrefix="uc" TagName="TableHeader" Src="RoundedHeader.ascx" %>
<%@ Register TagPrefix="uc" TagName="Header" Src="TableHeader.ascx" %>

<asp:Content ID="Content1" ContentPlaceHolderID="MainContent" Runat="Server">
    <%-- Command Buttons ------------------------------------------- --%>
    <table cellspacing="0" cellpadding="0"><tr>
        <td>
            <asp:Button skinID="ButtonCsv" CausesValidation="false" UseSubmitBehavior="false" 
                runat="server" ID="btnSave" Text="<%$ Resources:Resource, MSG_BTN_EXPORT_TO_CSV %>" OnClick="Save">                
            </asp:Button>
        </td>
        <td width="2"></td>
        <td>
            <asp:Button skinID="ButtonChanges" CausesValidation="false" UseSubmitBehavior="false" 
                runat="server" ID="btnPrintVersion" Text="Print version" meta:resourcekey="PRINT_VERSION_BUTTON" OnClick="PrintVersion">
            </asp:Button>
        </td>
    </tr></table>
    <br />
    <br />
    <%-- Data grid ------------------------------------------------- --%>
    <table><tr><td>
        <uc:TableHeader runat="server" id="roundedHeader"/>
        <asp:Panel ID="Panel1" runat="server" skinID="TableFramePanel">
            <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
                <uc:Header ID="tableHeader" runat="server" />
            </asp:Panel>
                <asp:GridView ID="tasksView" runat="server" AutoGenerateColumns="False" 
                DataSourceID="tasksSource" EnableViewState="False" skinId="DetailsView" >
                <Columns>
                    <asp:BoundField DataField="TaskID" HeaderText="ID" meta:resourcekey="GRID_FIELD_TASE_ID">
                        <ItemStyle HorizontalAlign="Center" />
                    </asp:BoundField>
                    <asp:TemplateField HeaderText="Priority">
                        <HeaderTemplate><asp:Localize ID="GridHeader5" runat="server" Text="<%$ Resources:, GRID_FIELD_PULSE.HeaderText %>"></asp:Localize></HeaderTemplate>
                        <ItemTemplate>
                            <asp:Label ID="lblPriority" runat="server" 
                                Text='<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("Priority"))) %>'></asp:Label>
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="UserName">
                        <HeaderTemplate><asp:Localize ID="GridHeader1" runat="server" Text="<%$ Resources:, GRID_FIELD_USER_NAME.HeaderText %>"></asp:Localize></HeaderTemplate>
                        <ItemTemplate>
                            <asp:Label ID="lblUserName" runat="server" 
                                Text='<%# GetUserName(Eval("UserName").ToString(), ((Office)Session["Office"]).CompositeUserName) %>'>
                            </asp:Label>
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="BatchName">
                        <HeaderTemplate><asp:Localize ID="GridHeader6" runat="server" Text="<%$ Resources:, GRID_FIELD_BATCH_NAME.HeaderText %>"></asp:Localize></HeaderTemplate>
                        <ItemTemplate>
                            <asp:Label ID="lblBatchName" runat="server" 
                                Text='<%# HttpUtility.HtmlEncode(Convert.ToString(Eval("BatchName"))) %>'></asp:Label>
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="DocCount" ItemStyle-HorizontalAlign="Center">
                        <HeaderTemplate><asp:Localize ID="GridHeader2" runat="server" Text="<%$ Resources:, GRID_FIELD_DOC_COUNT.HeaderText %>"></asp:Localize></HeaderTemplate>
                        <ItemTemplate>
                            <asp:Label ID="lblDocCount" runat="server" Text='<%# SqlDBManager.GetStringFromObject(Eval("DocPageCount"))%>'></asp:Label>
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="Stage">
                        <HeaderTemplate><asp:Localize ID="GridHeader9" runat="server" Text="<%$ Resources:, GRID_FIELD_STAGE.HeaderText %>"></asp:Localize></HeaderTemplate>
                        <ItemTemplate>
                            <asp:Label ID="lblStage" runat="server" 
                                Text='<%# ResourceHelper.LoadStageName(Convert.ToInt32(Eval("StageType")), HttpUtility.HtmlEncode(Convert.ToString(Eval("StageName"))))%>'></asp:Label>
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="State" ItemStyle-HorizontalAlign="Center">
                        <HeaderTemplate><asp:Localize ID="GridHeader7" runat="server" Text="<%$ Resources:, GRID_FIELD_STATUS.HeaderText %>"></asp:Localize></HeaderTemplate>
                        <ItemTemplate>
                            <asp:Label ID="lblState" runat="server" 
                                Text='<%# ResourceHelper.LoadTasksStateName(Convert.ToInt32(Eval("State")))%>'></asp:Label>
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField DataField="IsHistory" Visible="False" />
                </Columns>
            </asp:GridView>
        </asp:Panel>
        <asp:SqlDataSource ID="tasksSource" runat="server" SelectCommand="SP_GetTasks" 
                SelectCommandType="StoredProcedure" OnSelecting="DataSelecting">
            <SelectParameters>
                <asp:Parameter Name="projectId" Type="Int32" DefaultValue="-1" />
                <asp:Parameter Name="userId" Type="Int32" DefaultValue="-1" />
                <asp:Parameter Name="stageIds" Type="String" DefaultValue="-1" />
                <asp:Parameter Name="priority" Type="Int32" DefaultValue="-1" />
                <asp:Parameter Name="state" Type="Int32" DefaultValue="-1" />
                <asp:Parameter Name="batchId" Type="Int32" DefaultValue="-1" />
            </SelectParameters>
        </asp:SqlDataSource>
    </td></tr></table>
</asp:Content>
