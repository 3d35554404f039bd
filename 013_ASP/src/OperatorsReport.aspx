<%@ Page Title="<%$ Resources:Resource, MSG_OPERATORS_REPORT_TITLE %>" Language="C#" MasterPageFile="~/Monitoring.master" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" AutoEventWireup="true" Inherits="OperatorsReport" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<%@ Register Src="~/OpersatorsReportParametersUI.ascx" TagName="OpersatorsReportParametersUI" TagPrefix="uc" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="server">
    <ajaxToolkit:ToolkitScriptManager ID="mainScriptManager" runat="server" EnablePartialRendering="true" AsyncPostBackTimeout="900" />
    <table>
        <tr>
            <td>
                <asp:Literal ID="litOperatorsReport" runat="server" Text="<%$ Resources:Resource, MSG_OPERATORS_REPORT_TITLE %>" />
            </td>
        </tr>
        <tr>
            <td>
                <uc:OpersatorsReportParametersUI ID="OpersatorsReportParametersUI" runat="server" OnShowReport="OpersatorsReportParametersUI_ShowReport" />
            </td>
        </tr>
    </table>
</asp:Content>
