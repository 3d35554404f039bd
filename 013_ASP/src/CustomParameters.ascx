<%@ Register Src="CustomParameter.ascx" TagName="CustomParameter" TagPrefix="uc1" %>

<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="CustomParameters.ascx.cs" Inherits="ASP.customparameters_ascx" ClassName="customparameters_ascx_view" %>
<table width="100%" cellspacing="0" cellpadding="2" class="crParametersTable">
<tr>
    <td colspan="2" class="crTitle" style="background-image:url('Images/grey_gradient.gif');background-repeat:repeat-x;"> 
        <asp:Label ID="lblParameterList" Text="NO RESOURCE DEFINITION" runat="server" 
            Visible="false" meta:resourcekey="CUSTOM_PARAMETERS_LIST_PROMPT" />
    </td>
</tr>
<asp:Repeater ID="repParametersList" runat="server">
    <ItemTemplate>
        <uc1:CustomParameter ID="element" runat="server" Parameter='<%#Container.DataItem %>' />
    </ItemTemplate>
</asp:Repeater>
<tr>
    <td class="crPrompt">&nbsp;</td>
    <td class="crControl"></td>
</tr>    
</table>
