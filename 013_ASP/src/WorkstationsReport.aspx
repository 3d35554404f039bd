<%@ Page Language="C#" MasterPageFile="Monitoring.master" AutoEventWireup="true" CodeBehind="WorkstationsReport.aspx.cs" Inherits="WorkstationsReport" Title="<%$ Resources:Resource, MSG_WORKSTATIONS_REPORT_TITLE %>" Theme="DefaultTheme" ViewStateEncryptionMode="Never"  EnableEventValidation="false" MaintainScrollPositionOnPostBack="true"%>
<%@ Register Src="WorkstationsReportParametersUI.ascx" TagName="WorkstationsReportParametersUI" TagPrefix="uc2" %>

<asp:Content ID="MonitoringContent" ContentPlaceHolderID="MonitoringContent" runat="Server">
    <table width="100%">
        <tr>
            <td colspan="3">
                <asp:Literal ID="litWorkstationsReport" runat="server" Text="<%$ Resources:Resource, MSG_WORKSTATIONS_REPORT_TITLE %>"></asp:Literal>
            </td>
        </tr>
        <tr>
            <td>
                <uc2:WorkstationsReportParametersUI ID="WorkstationsReportParametersUI" runat="server" IsBatchTypeDetailsSelector="false" OnShowReport="WorkstationsReportParametersUI_ShowReport" IsLoadAllItemsItemInList="false"/>
            </td>
        </tr>
    </table>
</asp:Content>
