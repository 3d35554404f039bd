<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="ActiveStations.ascx.cs" Inherits="ASP.activestations_ascx" ClassName="activestations_ascx_view" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<uc:RoundedHeader ID="roundedHeader" runat="server" />
<asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel" ScrollBars="None">
    <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
        <table width="100%" cellpadding="0" cellspacing="0"><tr>
            <td>
                <asp:Label ID="Label1" runat="server" Text="Active stations and operators" CssClass="SectionHeader" meta:resourcekey="ACTIVE_STATIONS_HEADER"></asp:Label>
            </td>
            <td align="right">
                <asp:LinkButton ID="LinkButton1" runat="server" SkinID="HomePageLink" PostBackUrl="Sessions.aspx" meta:resourcekey="BUTTON_MORE">More...</asp:LinkButton></td>
            </tr>
        </table>
    </asp:Panel>        

<asp:GridView ID="stationsView" runat="server" DataSourceID="stationsSource" AutoGenerateColumns="False" CellPadding="4" Width="100%" EnableViewState="False" OnDataBound="DataBound">
    <RowStyle HorizontalAlign="Center" />
    <Columns>
        <asp:BoundField DataField="Workstation" HeaderText="Computer" meta:resourcekey="GRID_FIELD_WORKSTATION">
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
        <asp:TemplateField HeaderText="StationType" meta:resourcekey="GRID_FIELD_STATION_TYPE">
            <ItemTemplate>
                <asp:Label ID="Label1" runat="server" Text='<%# ResourceHelper.LoadStationTypeName(Convert.ToInt32(Eval("WorkstationType")), HttpUtility.HtmlEncode(Convert.ToString(Eval("WorkstationName")))) %>'></asp:Label>
            </ItemTemplate>
            <ItemStyle HorizontalAlign="Left" />
        </asp:TemplateField>
        <asp:BoundField DataField="UserName" HeaderText="Operator" meta:resourcekey="GRID_FIELD_OPERATOR">
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
    </Columns>
</asp:GridView>
</asp:Panel>
<asp:SqlDataSource ID="stationsSource" runat="server" SelectCommand="Session_GetActiveStations" SelectCommandType="StoredProcedure" EnableViewState="False"></asp:SqlDataSource>
