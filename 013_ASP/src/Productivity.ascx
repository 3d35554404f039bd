<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="Productivity.cs" Inherits="ASP.productivity_ascx" ClassName="productivity_ascx_view" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<uc:RoundedHeader ID="roundedHeader" runat="server" />
<asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel" ScrollBars="None">
    <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
        <asp:Label ID="lblHeader" runat="server" Text="Productivity" CssClass="SectionHeader" meta:resourcekey="PRODUCTIVITY_HEADER"></asp:Label>
    </asp:Panel>
    <asp:GridView ID="productivityView" runat="server" DataSourceID="productivitySource" Width="100%" AutoGenerateColumns="False" CellPadding="4" EnableViewState="false" OnDataBound="DataBound">
        <Columns>
            <asp:TemplateField HeaderText="Period" meta:resourcekey="GRID_FIELD_PERIOD">
                <ItemTemplate><span title='<%# GetPeriodToolTip(Convert.ToInt32(Eval("Period"))) %>'><%# GetPeriodDescription(Convert.ToInt32(Eval("Period"))) %></span></ItemTemplate>
                <ItemStyle HorizontalAlign="Left" />
            </asp:TemplateField>
            <asp:BoundField DataField="BatchCount" HeaderText="Batches" meta:resourcekey="GRID_FIELD_BATCHES" />
            <asp:BoundField DataField="DocCount" HeaderText="Documents" meta:resourcekey="GRID_FIELD_DOCUMENTS" />
            <asp:BoundField DataField="PageCount" HeaderText="Pages" meta:resourcekey="GRID_FIELD_PAGES" />
        </Columns>
    </asp:GridView>
</asp:Panel>
<asp:SqlDataSource ID="productivitySource" runat="server" SelectCommand="Productivity_Get" SelectCommandType="StoredProcedure" EnableViewState="false" OnSelecting="Selecting">
    <SelectParameters>
        <asp:Parameter Name="currentDateStart" Type="DateTime" />
        <asp:Parameter Name="currentDateFinish" Type="DateTime" />
        <asp:Parameter Name="prevDateStart" Type="DateTime" />
        <asp:Parameter Name="prevDateFinish" Type="DateTime" />
    </SelectParameters>
</asp:SqlDataSource>
