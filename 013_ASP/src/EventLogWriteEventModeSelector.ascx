
<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="EventLogWriteEventModeSelector.ascx.cs" Inherits="ASP.eventlogwriteeventmodeselector_ascx" ClassName="eventlogwriteeventmodeselector_ascx_view" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajax" %>

<asp:UpdatePanel ID="UP" runat="server">
<ContentTemplate>
    <table width="100%" cellspacing="0" cellpadding="0" style="border: 1px solid #CECFCE"> 
    <tr>
        <td class="crSectionTitle" style="background-image:url('Images/grey_gradient.gif');background-repeat:repeat-x;"> 
            <asp:Label ID="lblNameValue" runat="server" Text="Режим записи в журнал событий" meta:resourcekey="EVENTLOG_WRITEMODE_NAME"></asp:Label>
        </td>
    </tr> 
    <tr><td>
        <table cellspacing="0" cellpadding="0" style="padding-left: 10px;padding-top:5px"><tr><td>
            <asp:Label ID="Label1" runat="server" Text="Режим записи:" meta:resourcekey="EVENTLOG_WRITEMODE_PROMPT"></asp:Label>
            <asp:Label ID="lblCurrentMode" runat="server" Text=""></asp:Label>
            <asp:LinkButton ID="lbtnChange" runat="server" Text="Изменить" meta:resourcekey="EVENTLOG_WRITEMODE_CHANGE_BTN"></asp:LinkButton>
        </td></tr></table>
        <!--Панель для модального окна-->
        <asp:Panel ID="eventTypesList" runat="server" Style="display: none;height:300px"  CssClass="modalPopupGroup">
            <table cellpadding="0" cellspacing="0" width="100%"><tr style="padding-bottom:5px;padding-top:5px">
                <td><span class="PopUpTitle">
                    <asp:Label runat="server" ID="lblPopUpTitle" Text="Выбранный режим записи в журнал событий" meta:resourcekey="SELECTED_EVENT_TYPES"></asp:Label></span>
                </td>
                <td style="text-align:right"><asp:LinkButton runat="server" OnClick="btnPanelCancel_Click" ID="lbtnClose" Text="X" CssClass="modalWindowCloseBtn"></asp:LinkButton></td>
            </tr>
            </table>
            <asp:DropDownList ID="ModeList" runat="server" AutoPostBack="true" DataTextField="Name"
                DataValueField="Id" OnSelectedIndexChanged="ModeList_SelectedIndexChanged" Width="300px">
                    <asp:ListItem Value="AllEventTypes" Text="<%$ Resources:ALL_EVENT_TYPE.Text %>"></asp:ListItem>    
                    <asp:ListItem Value="EventTypesWOReportData" Text="<%$ Resources:NO_REPORT_EVENT_TYPE.Text %>"></asp:ListItem>    
                    <asp:ListItem Value="EmptyEventTypes" Text="<%$ Resources:NO_EVENT_WRITE.Text %>"></asp:ListItem>    
                    <asp:ListItem Value="CustomEventTypes" Text="<%$ Resources:CUSTOM_EVENT_TYPE_WRITE.Text %>"></asp:ListItem>    
             </asp:DropDownList>        
            <div class="modalWindowSelectedList">
                <asp:GridView ID="selectedEventTypeView" runat="server" 
                    AutoGenerateColumns="False" CellPadding="4" 
                    DataKeyNames="Id">
                    <Columns >
                        <asp:TemplateField HeaderText="<%$ Resources:EVENT_TYPES_NAME.HeaderText %>" ItemStyle-CssClass="modalTableNameCell">
                            <ItemTemplate>
                                <asp:CheckBox ID="chkSelected" runat="server" Checked='<%# Eval("Checked") %>' Enabled='<%# Eval("Enabled") %>' ></asp:CheckBox>                    
                                <span title="<%#HttpUtility.HtmlEncode(Eval("Name")) %>"><%#HttpUtility.HtmlEncode(Eval("Name")) %></span><span class="textGradient" />
                            </ItemTemplate>
                       </asp:TemplateField>
                    </Columns>
                </asp:GridView>
            </div><br />
            <div style="text-align:right" class="modalWindowSelectedWidth">
                <asp:Button ID="btnPanelOk" runat="server" OnClick="btnPanelOk_Click" Text="Ok" Width="100px" meta:resourcekey="BTN_OK" />&nbsp;&nbsp;
                <asp:Button ID="btnPanelCancel" runat="server" OnClick="btnPanelCancel_Click" Text="Отмена" Width="100px" meta:resourcekey="BTN_CANCEL" />
            </div>
        </asp:Panel>
    </td></tr>
    <tr><td>
        <br />
        <div class="smallDescription"><asp:Label runat="server" ID="lblShortDescription" Text="После смены режима, необходимо перезапустить IIS." meta:resourcekey="EVENTLOG_WRITEMODE_SHORT_DESCRIPTION"></asp:Label></div>
        <asp:Label runat="server" ID="lblWarning"></asp:Label>
    </td></tr>
    </table>
<ajax:ModalPopupExtender ID="ModalPopupExtender" runat="server" 
        TargetControlID="lbtnChange" PopupControlID="eventTypesList" 
        BackgroundCssClass="modalBackground" DropShadow="True">
</ajax:ModalPopupExtender>
</ContentTemplate>
</asp:UpdatePanel>
