<%@ Page Language="C#" MasterPageFile="Project.master" AutoEventWireup="true" CodeBehind="Stages.aspx.cs" Inherits="Stages" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>
<%@ Register Src="RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc1" %>

<asp:Content ID="Content1" ContentPlaceHolderID="ProjectContent" runat="server">
    <table cellspacing="0" cellpadding="0"><tr>
        <td>
            <asp:Button ID="btnSave" runat="server" Text="Save" UseSubmitBehavior="false" CausesValidation="false" OnClick="Save" meta:resourcekey="SAVE_BUTTON" />
        </td>
        <td width="2"></td>
        <td>
            <asp:Button ID="btnPrintVersion" runat="server" Text="Print version" CausesValidation="false" UseSubmitBehavior="false" OnClick="PrintVersion" meta:resourcekey="PRINT_VERSION_BUTTON" />
        </td>
    </tr></table>
    <br />
    <br />
    <uc1:RoundedHeader ID="roundedHeader" runat="server" />
    <asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel">
        <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
            <asp:Label ID="Label1" runat="server" Text="Текущее состояние обработки" CssClass="SectionHeader" meta:resourcekey="CURRENT_PROCESSING_STATE"></asp:Label>
        </asp:Panel>
        <asp:GridView ID="batchStagesView" runat="server" DataSourceID="batchStagesSource" AutoGenerateColumns="False" CellPadding="4" Width="100%">
            <Columns>
                <asp:TemplateField HeaderText="Stage" ItemStyle-HorizontalAlign="Left" meta:resourcekey="GRID_FIELD_STAGE">
                    <ItemTemplate>
                        <asp:Label ID="lblStage" runat="server" Text='<%# ResourceHelper.LoadStageName(Convert.ToInt32(Eval("StageType")), HttpUtility.HtmlEncode(Convert.ToString(Eval("StageName")))) %>'></asp:Label>
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField HeaderText="Документов в очереди" DataField="WaitDocs" ItemStyle-HorizontalAlign="Center" meta:resourcekey="GRID_FIELD_WAIT_DOCS" />
                <asp:BoundField HeaderText="Страниц в очереди" DataField="WaitPages" ItemStyle-HorizontalAlign="Center" meta:resourcekey="GRID_FIELD_WAIT_PAGES" />
                <asp:BoundField HeaderText="Документов в обработке" DataField="ProcDocs" ItemStyle-HorizontalAlign="Center" meta:resourcekey="GRID_FIELD_PROC_DOCS" />
                <asp:BoundField HeaderText="Страниц в обработке" DataField="ProcPages" ItemStyle-HorizontalAlign="Center" meta:resourcekey="GRID_FIELD_PROC_PAGES" />
            </Columns>
        </asp:GridView>
    </asp:Panel>
    <asp:SqlDataSource ID="batchStagesSource" runat="server" SelectCommand="GetBatchesByQueues" SelectCommandType="StoredProcedure" OnSelecting="DataSelecting">
        <SelectParameters>
            <asp:Parameter Name="projectId" Type="Int32" DefaultValue="-1" />
        </SelectParameters>
    </asp:SqlDataSource>
    <br />
    <br />    
</asp:Content>
