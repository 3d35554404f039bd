<%@ Page Language="C#" MasterPageFile="Project.master" AutoEventWireup="true"
    CodeFile="CustomReportPage.aspx.cs" Inherits="CustomReportPage" Culture="auto" meta:resourcekey="PageResource1"
    UICulture="auto" MaintainScrollPositionOnPostBack="true" ValidateRequest="false" %>
<%@ Register src="CustomParameters.ascx" tagname="customparameters" tagprefix="uc4" %>
<%@ Import Namespace="System.IO" %>
<asp:Content ID="Content1" ContentPlaceHolderID="MonitoringMainContent" Runat="Server">
<asp:HiddenField runat="server" ID="MonitoringOperator" Value="" />
<asp:Label ID="lblNameValue" runat="server" style="font-weight: bold; font-size: x-large; color: unset;" meta:resourcekey="lblNameValueResource1"></asp:Label>
<asp:Label ID="lblXMLReportFile" runat="server" Text="Отчет: " Visible="false" meta:resourcekey="lblXMLReportFileResource1"></asp:Label>
<asp:Label ID="lblXMLReportFileValue" runat="server" Visible="false" meta:resourcekey="lblXMLReportFileValueResource1"></asp:Label><br />
<asp:Label ID="lblTypeReport" runat="server" Text="Тип: " meta:resourcekey="lblTypeReportResource1"></asp:Label>
<asp:Label ID="lblTypeReportValue" runat="server" meta:resourcekey="lblTypeReportValueResource1"></asp:Label><br />
<asp:Label ID="lblCrystalReportFileName" runat="server" Text="Отчет Crystal Reports:" 
            meta:resourcekey="lblCrystalReportFileNameResource1"></asp:Label>
<asp:Label ID="lblCrystalReportFileNameValue" runat="server" 
    meta:resourcekey="lblCrystalReportFileNameValueResource1"></asp:Label><br />
<asp:Label ID="lblDescriptionValue" runat="server" CssClass="CustomReportDescription" 
        meta:resourcekey="lblDescriptionValueResource1"></asp:Label>
<br />
<br />

<span runat="server" ID="spnNoError">
<uc4:customparameters ID="CustomParameters" runat="server" />
<asp:Button ID="btnRunReport" runat="server" Text="Запустить отчет" 
        onclick="btnRunReport_Click" meta:resourcekey="btnRunReportResource1" />
</span>
<asp:Panel ID="pnlErrors" runat="server" Height="192px" Visible="False" 
        meta:resourcekey="pnlErrorsResource1">
    <asp:Label ID="lblErrorPrompt" runat="server" CssClass="RegularText" 
        Text="Возникли ошибки при выполнении запроса к БД: " 
        meta:resourcekey="lblErrorPromptResource1"></asp:Label><br />
    <asp:Label ID="lblErrorValue" runat="server" CssClass="RegularText" 
        meta:resourcekey="lblErrorValueResource1"></asp:Label><br />
    <br />
</asp:Panel>
</asp:Content>
