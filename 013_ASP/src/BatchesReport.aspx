<%@ Page Language="C#" MasterPageFile="Filtered.master" AutoEventWireup="true"
    CodeBehind="BatchesReport.aspx.cs" Inherits="BatchesReport"
    meta:resourcekey="PAGE_NAME" UICulture="auto"
    Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" %>

<%@ Register TagPrefix="uc" TagName="TableHeader" Src="RoundedHeader.ascx" %>

<asp:Content ID="dataContent" ContentPlaceHolderID="MainContent" runat="server">

    <%-- Command Buttons ------------------------------------------- --%>
    <table cellspacing="0" cellpadding="0"><tr>
        <td>
            <asp:Button skinID="ButtonCsv" 
                CausesValidation="false" 
                UseSubmitBehavior="false"
                runat="server" 
                ID="btnSave" 
                Text="<%$ Resources:Resource, MSG_BTN_EXPORT_TO_CSV %>" 
                OnClick="Save">            
            </asp:Button>
        </td>
        <td width="2"></td>
        <td>
            <asp:Button skinID="ButtonChanges" 
                CausesValidation="false" 
                UseSubmitBehavior="false"
                runat="server" 
                ID="btnPrintVersion" 
                Text="Print version"
                meta:resourcekey="PRINT_VERSION_BUTTON" OnClick="PrintVersion">
            </asp:Button>
        </td>
    </tr></table>
    <br />
    <br />
    <table><tr><td>
        <uc:TableHeader id="roundedHeader" runat="server"/>
        <asp:Panel skinID="TableFramePanel" ID="Panel1" runat="server">
            <asp:Panel CssClass="TableHeader" ID="Panel2" runat="server">
                <asp:Label ID="Label4" runat="server" Text="Отчет об обработке пакетов комплекса" CssClass="SectionHeader" meta:resourcekey="BATCH_REPORT_HEADER"></asp:Label>
            </asp:Panel>
            <asp:GridView ID="batchesView" runat="server" AutoGenerateColumns="False"
                DataSourceID="batchesSource" CellPadding="4" Width="538px" EnableViewState="False">
                <Columns>
                    <asp:TemplateField HeaderText="Stage" meta:resourcekey="GRID_FIELD_STAGE">
                        <ItemStyle HorizontalAlign="Left" />
                        <ItemTemplate>
                            <asp:Label ID="lblStage" runat="server"
                                Text='<%# ResourceHelper.LoadStageName(Convert.ToInt32(Eval("StageType")), HttpUtility.HtmlEncode(Convert.ToString(Eval("StageName"))))%>'></asp:Label>
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:BoundField HeaderText="DocCount" DataField="Docs" ItemStyle-HorizontalAlign="Center" meta:resourcekey="GRID_FIELD_DOC_COUNT"/>
                    <asp:BoundField HeaderText="PageCount" DataField="Pages" ItemStyle-HorizontalAlign="Center" meta:resourcekey="GRID_FIELD_PAGE_COUNT"/>
                </Columns>
            </asp:GridView>
        </asp:Panel>
    </td></tr></table>
    <asp:sqldatasource runat="server"
        ID="batchesSource"
        selectCommand="EventLog_GetBatchesReport"
        SelectCommandType="StoredProcedure"
        OnSelecting="DataSelecting">
        <SelectParameters>
            <asp:Parameter Name="projectId" Type="Int32" DefaultValue="-1" />
            <asp:Parameter Name="dateFrom" Type="DBNull" />
            <asp:Parameter Name="dateTo" Type="DBNull" />       
        </SelectParameters>
    </asp:sqldatasource>
</asp:Content>
