<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="OtherReports.aspx.cs" Inherits="OtherReports" Title="" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>
<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="server">
    <table width="100%" cellspacing="0" cellpadding="0" style="border: 1px solid #CECFCE"> 
    <tr>
        <td class="crSectionTitle" 
            style="background-image:url('Images/grey_gradient.gif');background-repeat:repeat-x;"> 
            <asp:Label ID="lblNameValue" runat="server" Text="Друг. отчеты" meta:resourcekey="NAME_LBL"></asp:Label>
        </td>
    </tr>
    <tr>
        <td style="padding-left:10px">
            <asp:Label ID="lblDescription" runat="server" meta:resourcekey="DESCRIPTION_LBL"></asp:Label>
            <b><asp:Label ID="lblNotePrompt" runat="server" Text="Note:" meta:resourcekey="NOTEPROMPT_LBL"></asp:Label></b>
            <asp:Label ID="lblNote" runat="server" Text="Reports from the “other reports” category do not contain any data about web stations." meta:resourcekey="NOTE_LBL"></asp:Label>
            <div style="padding-left:50px;">
            <asp:Repeater ID="reportsList" runat="server">
                <HeaderTemplate><br /></HeaderTemplate>
                <ItemTemplate>
                    <a href='<%# Eval("NavigateUrl") %>'><%# HttpUtility.HtmlEncode(Eval("Text")) %></a>
                </ItemTemplate>
                <SeparatorTemplate><br /><br /></SeparatorTemplate>
                <FooterTemplate><br /></FooterTemplate>
            </asp:Repeater>
            </div><br />
        </td>
     </tr>
    </table>
    <br />
</asp:Content>
