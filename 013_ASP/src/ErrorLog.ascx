<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="ErrorLog.ascx.cs" Inherits="ASP.errorlog_ascx" ClassName="errorlog_ascx_view" %>
<%@ Register Src="~/RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc" %>
<uc:RoundedHeader ID="roundedHeader" runat="server" />
<asp:Panel ID="Panel1" runat="server" SkinID="TableFramePanel" ScrollBars="None">
    <asp:Panel ID="Panel2" runat="server" CssClass="TableHeader">
        <table width="100%" cellpadding="0" cellspacing="0"><tr>
            <td>
                <asp:Label ID="lblErrorsHeader" runat="server" Text="Errors" CssClass="SectionHeader" meta:resourcekey="ERROR_LOG_HEADER"></asp:Label>
            </td>
            <td align="right">
                <asp:LinkButton ID="btnMore" runat="server" SkinID="HomePageLink" PostBackUrl="~/FullErrorLog.aspx" meta:resourcekey="BUTTON_MORE"></asp:LinkButton>
            </td>
        </tr></table>
        <asp:Label ID="lblErrorsCount" runat="server" Text="Errors" EnableViewState="false"></asp:Label>
    </asp:Panel>   

<asp:GridView ID="errorsView" runat="server" DataSourceID="errorsSource" Width="100%" AutoGenerateColumns="False" CellPadding="4" EnableViewState="false" OnDataBound="DataBound">
    <Columns>
        <asp:TemplateField HeaderText="DateTime" ItemStyle-HorizontalAlign="Left" meta:resourcekey="GRID_FIELD_DATE">
            <ItemTemplate>
                <table cellpadding="0" cellspacing="0"><tr>
                    <td style="padding-left: 2px; padding-right: 2px">
                        <asp:Image ID="Image1" runat="server" ImageUrl='<%# Utility.GetEventImageUrl(Convert.ToInt32(Eval("EventType"))) %>' />
                    </td><td>
                        <asp:Label ID="lblDate" runat="server" Text='<%# Eval("Date") %>'></asp:Label>
                    </td>
                </tr></table>                       
            </ItemTemplate>
            <HeaderStyle Width="35%" />
            <ItemStyle HorizontalAlign="Left" Width="35%" />
        </asp:TemplateField>
        <asp:BoundField DataField="Details" HeaderText="Details" ItemStyle-HorizontalAlign="Left" meta:resourcekey="GRID_FIELD_DETAILS">
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
    </Columns>
</asp:GridView>
</asp:Panel>
<asp:SqlDataSource ID="errorsSource" runat="server" SelectCommand="EventLog_GetErrors" SelectCommandType="StoredProcedure" EnableViewState="false" OnSelecting="Selecting">
    <SelectParameters>
        <asp:Parameter Name="projectId" Type="Int32" DefaultValue="-1" />
        <asp:Parameter Name="dateFrom" Type="DateTime" />
        <asp:Parameter Name="dateTo" Type="DateTime" />
    </SelectParameters>
</asp:SqlDataSource>
