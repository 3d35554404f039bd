<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="Cleanup.aspx.cs" Inherits="Cleanup" Title="" UICulture="auto" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" meta:resourcekey="PAGE_NAME" %>
<%@ Register Src="DayCountSelector.ascx" TagName="DayCountSelector" TagPrefix="uc1" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>

<asp:Content ID="dataContent" ContentPlaceHolderID="MonitoringContent" runat="server">
    <ajaxToolkit:ToolkitScriptManager ID="mainScriptManager" runat="server" EnablePartialRendering="true" AsyncPostBackTimeout="900" />
    <table width="100%" cellspacing="0" cellpadding="0" style="border: 1px solid #CECFCE"> 
    <tr>
        <td class="crSectionTitle" 
            style="background-image:url('Images/grey_gradient.gif');background-repeat:repeat-x;"> 
            <asp:Label ID="lblNameValue" runat="server" Text="Очистка БД и журнала событий" meta:resourcekey="NAME_LBL"></asp:Label>
        </td>
    </tr>
    <tr><td style="padding:20px">
        <ajaxToolkit:TabContainer ID="Tabs" runat="server" Height="500px" ActiveTabIndex="0" Width="1024px">
            <ajaxToolkit:TabPanel ID="pnlHandCleanup" runat="server" HeaderText="Ручная очистка" CssClass="CleanUpTab" meta:resourcekey="MANUAL_NAME_TAB">
                <ContentTemplate>
                    <asp:UpdatePanel ID="upnlHandCleanup" runat="server">
                        <ContentTemplate>
                            <table cellpadding="0" cellspacing="0" style="width:100%" border="0">
                                <tr>
                                    <td>
                                        <asp:Image ID="imgInfo" runat="server" ImageUrl="Images/info.gif" />
                                        <asp:Label ID="lblAttention" runat="server" Text="Внимание!" Font-Bold="true" meta:resourcekey="ATTENTION_ON_LBL"></asp:Label></td>
                                </tr>
                                <tr>
                                    <td>&nbsp;&nbsp;&nbsp;
                                        <asp:Label ID="lblAttentionText" runat="server" Text="Включена автоматическая очистка" ForeColor="Gray" meta:resourcekey="ATTENTION_ON_TXT_LBL"></asp:Label>
                                    </td>
                                </tr>
                                <tr><td>
                                <table cellpadding="0" cellspacing="0" style="width:100%" border="0">
                                    <tr>
                                        <td style="text-align:left;border-top: solid 1px Silver;border-bottom: solid 1px Silver;background-color: #D6EBFF">
                                            <asp:Label ID="lblDataDelete" runat="server" Text="Удаляем" meta:resourcekey="DATA_DELETE_HEADER"></asp:Label></td>
                                        <td style="text-align:center;border-top: solid 1px Silver;border-bottom: solid 1px Silver;background-color: #D6EBFF">
                                            <asp:Label ID="lbllastDeleteDate" runat="server" Text="Дата последней" meta:resourcekey="LAST_DATE_HEADER"></asp:Label></td>
                                        <td style="text-align:center;border-top: solid 1px Silver;border-bottom: solid 1px Silver;background-color: #D6EBFF">
                                            <asp:Image ID="imgRefresh" runat="server" ImageUrl="Images/refresh.png" BackColor="#D6EBFF" />
                                        </td>
                                        <td style="text-align:left;border-top: solid 1px Silver;border-bottom: solid 1px Silver;background-color: #D6EBFF">
                                            <asp:LinkButton ID="btnShowInfo" runat="server" Text="Показать" OnClick="btnShowInfo_Click" meta:resourcekey="NEED_DEL_HEADER"></asp:LinkButton>&nbsp;
                                            <asp:Label ID="lblDataSuffix" runat="server" Text="(объектов)" meta:resourcekey="LAST_DATE_VALUE_HEADER"></asp:Label></td>
                                    </tr>
                                    <tr style="padding-top:5px;">
                                        <td style="padding-left:20px"><asp:CheckBox ID="chkCompleteBatchs" runat="server" Text="Обработанные пакеты" Font-Bold="true" AutoPostBack="true" OnCheckedChanged="chkCompleteBatchs_CheckedChanged" meta:resourcekey="PROCESSED_BATCHS_CHK" /></td>
                                        <td style="text-align:center"><asp:Label ID="lblCompleteBatchsCleanupLastDate" runat="server" Text="?"></asp:Label></td>
                                        <td style="text-align:center" colspan="2"><asp:Label ID="lblCompleteBatchsCount" runat="server" Text="?"></asp:Label></td>
                                    </tr>
                                    <tr><td style="padding-left:20px"><asp:Label ID="lblBatchsForDeleteDescription" runat="server" Text="" ForeColor="Gray" meta:resourcekey="DELETE_BATCHS_DESCRIPTION"></asp:Label></td></tr>
                                    <tr><td style="line-height: 10px;">&nbsp;</td></tr>
                                    <tr><td colspan="3" style="padding-left:20px">
                                        <uc1:DayCountSelector ID="oldDaysCount" runat="server" Text="Удалить данные старше" ValidationGroup="handTab" DaysCount="14" meta:resourcekey="OLDEST_LBL" />
                                    </td>
                                    </tr>
                                    <tr style="padding-top:5px;">
                                        <td style="padding-left:20px"><asp:CheckBox ID="chkEventLog" runat="server" Text="Журнал событий" Font-Bold="true" AutoPostBack="true" OnCheckedChanged="chkEventLog_CheckedChanged" meta:resourcekey="EVENTLOG_CHK" /></td>
                                        <td style="text-align:center;"><asp:Label ID="lblEventLogCleanupLastDate" runat="server" Text="?"></asp:Label></td>
                                        <td style="text-align:center;" colspan="2"><asp:Label ID="lblEventLogDataCount" runat="server" Text="?"></asp:Label></td>
                                    <tr style="padding-top:5px;">
                                        <td style="padding-left:20px;"><asp:CheckBox ID="chkReportData" runat="server" Text="Данные отчетов" Font-Bold="true" AutoPostBack="true" OnCheckedChanged="chkReportData_CheckedChanged" meta:resourcekey="REPORT_DATA_CHK" /></td>
                                        <td style="text-align:center;"><asp:Label ID="lblReportDataCleanupLastDate" runat="server" Text="?"></asp:Label></td>
                                        <td style="text-align:center;" colspan="2"><asp:Label ID="lblReportDataCount" runat="server" Text="?"></asp:Label></td>
                                    </tr>
                                    <tr>
                                        <td colspan="4">
                                            <asp:Label ID="lblCurrentState" runat="server" Text=""></asp:Label>
                                            <span>
                                            <asp:UpdateProgress ID="UpdateProgress" runat="server" DynamicLayout="false" DisplayAfter="1" OnLoad="UpdateProgress_Load">
                                                <ProgressTemplate>
                                                    <img alt="" src="Images\indicator.gif" />&nbsp;<asp:Label ID="Label4" runat="server"></asp:Label>
                                                </ProgressTemplate>
                                            </asp:UpdateProgress>
                                            </span>
                                            <asp:Timer ID="timerProgress" runat="server" Interval="100" OnTick="timerProgressBar_Tick"> </asp:Timer>
                                        </td>
                                    </tr>
                                    <tr>
                                        <td colspan="4">
                                           <asp:Button ID="btnRun" runat="server" Text="Выполнить" OnClick="btnRunCleanUp_Click" meta:resourcekey="RUN_BTN" />
                                           <asp:Button ID="btnCancel" runat="server" Visible="false" Text="Stop" OnClick="btnCancel_Click" meta:resourcekey="CANCEL_BTN" />
                                        </td>
                                    </tr>
                                    <tr><td colspan="4">
                                        <div>
                                            <asp:Label ID="lblErrorValue" runat="server" Text=""></asp:Label>
                                        </div>
                                    </td></tr>
                                </table>
                                </td></tr>
                            </table>
                        </ContentTemplate>
                    </asp:UpdatePanel>
                </ContentTemplate>
            </ajaxToolkit:TabPanel>
            <ajaxToolkit:TabPanel ID="pnlAutoCleanUp" runat="server" HeaderText="Автоматическая очистка" CssClass="CleanUpTab" meta:resourcekey="AUTOMATIC_NAME_TAB">
                <ContentTemplate>
                    <asp:UpdatePanel ID="upnlAutomaticCleanup" runat="server">
                        <ContentTemplate>
                        <table cellpadding="0" cellspacing="0">
                            <tr><td colspan="2"><b>
                                <asp:CheckBox ID="chkAutomatic" runat="server" Text="Включить автоматическую очистку" AutoPostBack="true" OnCheckedChanged="chkAutomatic_CheckedChanged" meta:resourcekey="AUTOMATIC_ON_CHK" /></b>
                                    </td></tr>
                            <tr><td colspan="2">&nbsp;&nbsp;&nbsp;
                                <asp:Label ID="lblAutomaticDesc" runat="server" Text="Включена автоматическая очистка" ForeColor="Gray" meta:resourcekey="AUTOMATIC_TXT_LBL"></asp:Label>
                                </td></tr>
                            <tr><td style="line-height: 10px;" colspan="2">&nbsp;</td></tr>
                            <tr>
                                <td style="white-space:nowrap;text-align:left;border-top: solid 1px Silver;border-bottom: solid 1px Silver;border-left:solid 1px Silver; background-color: #D6EBFF">
                                    <asp:Label ID="lblADeleteHeader" runat="server" Text="Что будем очищать" meta:resourcekey="ADATA_DELETE_HEADER"></asp:Label></td>
                                <td style="text-align:left;border-top: solid 1px Silver;border-bottom: solid 1px Silver;border-right:solid 1px Silver; background-color: #D6EBFF;width:100%">
                                    <asp:Label ID="lblOlderHeader" runat="server" Text="Удалять данные старше" meta:resourcekey="ADATA_OLDER_HEADER"></asp:Label></td>
                            </tr>
                            <tr><td style="line-height: 10px;" colspan="2">&nbsp;</td></tr>
                            <tr><td colspan="2" style="padding-left:20px;">
                                <asp:Label ID="lblBatchSettingsDesc" runat="server" Text="Настройки пакета находятся..." ForeColor="Gray" meta:resourcekey="SETTING_BATCHS_DESC"></asp:Label>
                                </td></tr>
                            <tr><td style="line-height: 10px;" colspan="2">&nbsp;</td></tr>
                            <tr>
                                <td style="white-space:nowrap;padding-left:20px;padding-right:40px"><asp:CheckBox ID="chkAEventLog" runat="server" Text="Журнал событий" Font-Bold="true" AutoPostBack="true" OnCheckedChanged="chkAEventLog_CheckedChanged" meta:resourcekey="AEVENT_LOG_ON_CHK" /></td>
                                <td style="padding-left:10px">
                                    <uc1:DayCountSelector ID="oldDaysAEvents" runat="server" ValidationGroup="automaticTab" />
                                </td>
                            </tr>
                            <tr>
                                <td style="white-space:nowrap;padding-left:20px;padding-right:40px"><asp:CheckBox ID="chkAReportData" runat="server" Text="Данные отчетов" Font-Bold="true" AutoPostBack="true" OnCheckedChanged="chkAReportData_CheckedChanged" meta:resourcekey="AREPORTDATA_ON_CHK" /></td>
                                <td style="padding-left:10px"><uc1:DayCountSelector ID="oldDaysAReportData" runat="server" ValidationGroup="automaticTab" /></td>
                            </tr>
                        </table>
                        <div style="height:280px;">
                        </div>
                        <asp:Button ID="btnStore" runat="server" Text="Сохранить настройки" OnClick="btnStore_Click" meta:resourcekey="STORE_BTN" />                        
                        <asp:Button ID="btnCancelStore" runat="server" Text="Отменить" meta:resourcekey="STORE_CANCEL_BTN" />
                        </ContentTemplate>
                    </asp:UpdatePanel>
               </ContentTemplate>
            </ajaxToolkit:TabPanel>
        </ajaxToolkit:TabContainer>
</td></tr>
</table>    
<br />
</asp:Content>
