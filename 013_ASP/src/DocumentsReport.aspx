<%@ Page Title="<%$ Resources:Resource, MSG_DOCUMENTS_REPORT_TITLE %>" Language="C#" MasterPageFile="~/Monitoring.master" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" AutoEventWireup="true" CodeBehind="DocumentsReport.aspx.cs" Inherits="DocumentsReport" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<%@ Register Src="~/DocumentsReportsParametersUI.ascx" TagName="DocumentsReportsParametersUI" TagPrefix="uc" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="server">
    <ajaxToolkit:ToolkitScriptManager ID="mainScriptManager" runat="server" EnablePartialRendering="true" AsyncPostBackTimeout="900" />
    <table>
        <tr>
            <td>
                <asp:Literal ID="litDocumentsReport" runat="server" Text="<%$ Resources:Resource, MSG_DOCUMENTS_REPORT_TITLE %>" />
            </td>
        </tr>
        <tr>
            <td>
                <uc:DocumentsReportsParametersUI ID="DocumentsReportsParametersUI" runat="server" OnShowReport="DocumentsReportsParametersUI_ShowReport" />
            </td>
        </tr>
    </table>
</asp:Content>
