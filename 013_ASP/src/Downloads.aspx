<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="Downloads.aspx.cs" Inherits="Downloads" Title="" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>
<%@ Register Src="RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc1" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="server">
    <div class="DownloadsPage">
        <asp:HiddenField ID="MonitoringOperator" runat="server" Value="true" />
        <div class="Caption">
            <asp:Literal ID="litScanStation" runat="server" meta:resourcekey="SCAN_STATION_TITLE" />
        </div>
        <br />
        <div class="Description">
            <asp:Literal ID="litScanStationDesc" runat="server" meta:resourcekey="SCAN_STATION_DESCRIPTION" />
        </div>
        <div class="Description">
            <asp:Literal ID="litScanStationReqDesc" runat="server" meta:resourcekey="SCAN_STATION_REQ_DESCRIPTION" />
        </div>
        <asp:LinkButton ID="lbtnShowReq" runat="server" meta:resourcekey="SCAN_STATION_REQ_HELP" />
        <br />
        <div style="padding-top: 6px; padding-bottom: 6px">
        <asp:Button ID="btnInstall" runat="server" Text="Install" UseSubmitBehavior="false" CausesValidation="false" OnClick="btnInstall_Click" meta:resourcekey="INSTALL_BUTTON" />
        </div>
        <asp:LinkButton ID="lbtnShowHelp" runat="server" meta:resourcekey="SCAN_STATION_INSTALL_HELP" />
        <br /><br />
    </div>
</asp:Content>
