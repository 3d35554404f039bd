<%@ Page Title="<%$ Resources:Resource, MSG_EXCEPTIONS_REPORT_TITLE %>" Language="C#" MasterPageFile="~/Monitoring.master" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" AutoEventWireup="true" Inherits="ExceptionsReport" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<%@ Register Src="~/ExceptionsReportParametersUI.ascx" TagName="ExceptionsReportParametersUI" TagPrefix="uc" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="server">
    <ajaxToolkit:ToolkitScriptManager ID="mainScriptManager" runat="server" EnablePartialRendering="true" AsyncPostBackTimeout="900" />
    <table>
        <tr>
            <td>
                <asp:Literal ID="litExceptionsReport" runat="server" Text="<%$ Resources:Resource, MSG_EXCEPTIONS_REPORT_TITLE %>" />
            </td>
        </tr>
        <tr>
            <td>
                <uc:ExceptionsReportParametersUI ID="ExceptionsReportParametersUI" runat="server" OnShowReport="ExceptionsReportParametersUI_ShowReport" />
            </td>
        </tr>
    </table>
</asp:Content>
