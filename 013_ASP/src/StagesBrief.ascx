<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="StagesBrief.ascx.cs" Inherits="ASP.stagesbrief_ascx" ClassName="stagesbrief_ascx_view" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<uc:RoundedHeader ID="roundedHeader" runat="server" />
<asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel" ScrollBars="None">
    <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
        <table width="100%" cellpadding="0" cellspacing="0"><tr>
            <td><asp:Label ID="Label2" runat="server" Text="Stages" CssClass="SectionHeader" meta:resourcekey="STAGES_HEADER"></asp:Label></td>
            <td align="right"><asp:LinkButton ID="btnMore" runat="server" SkinID="HomePageLink" PostBackUrl="~/Stages.aspx" meta:resourcekey="BUTTON_MORE"></asp:LinkButton></td>
        </tr></table>
    </asp:Panel>
    <asp:GridView ID="stagesView" runat="server" DataSourceID="stagesSource" Width="100%" AutoGenerateColumns="False" CellPadding="4" EnableViewState="false" OnDataBound="DataBound">
        <Columns>
            <asp:TemplateField HeaderText="Stage" meta:resourcekey="GRID_FIELD_STAGE">
                <ItemTemplate><%# HttpUtility.HtmlEncode(ResourceHelper.LoadStageName(Convert.ToInt32(Eval("StageType")), Convert.ToString(Eval("StageName")))) %></ItemTemplate>
                <ItemStyle HorizontalAlign="Left" />
            </asp:TemplateField>
            <asp:BoundField DataField="WaitDocs" HeaderText="Waiting documents" meta:resourcekey="GRID_FIELD_WAIT_DOCS" />
            <asp:BoundField DataField="ProcDocs" HeaderText="Documents in work" meta:resourcekey="GRID_FIELD_PROC_DOCS" />
        </Columns>
    </asp:GridView>
</asp:Panel>
<asp:SqlDataSource ID="stagesSource" runat="server" SelectCommand="GetBatchesByQueues" SelectCommandType="StoredProcedure" EnableViewState="false" OnSelecting="Selecting">
    <SelectParameters>
        <asp:Parameter Name="projectId" Type="Int32" DefaultValue="-1" />
    </SelectParameters>
</asp:SqlDataSource>
