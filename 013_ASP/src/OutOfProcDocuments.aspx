<%@ Page Title="" Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" 
    ViewStateEncryptionMode="Never" Theme="DefaultTheme" MaintainScrollPositionOnPostBack="true" 
    CodeBehind="OutOfProcDocuments.aspx.cs" Inherits="OutOfProcDocuments" meta:resourcekey="PAGE_NAME" %>

<asp:Content ContentPlaceHolderID="MonitoringContent" runat="server">
    <!-- AsyncPostBackTimeout="900" Должно быть больше таймаута выполнения SQL комманды -->
    <asp:ToolkitScriptManager ID="mainScriptManager" runat="server" EnablePartialRendering="true" AsyncPostBackTimeout="900" />
    <asp:UpdatePanel ID="uppArchive" runat="server" UpdateMode="Conditional">
        <ContentTemplate>
            <tr>
                <td class="tdAllSize">
                    <table class="width100">
                        <tr>
                            <td style="white-space:nowrap" class="service_name">
                                <asp:Label ID="lblNameValue" runat="server" Text="Service" meta:resourcekey="SERVICE_NAME"/></td>
                        </tr> 
                        <!-- блок управления -->
                        <tr>
                            <td>
                                <table cellspacing="0" cellpadding="0" style="padding-left: 10px;padding-top:5px">
                                    <!--Прогресс-->
                                    <tr id="recProgress" visible="false" runat="server">
                                        <td colspan="2">
                                            <span class="width25" style="height:25px;white-space:nowrap">
                                                <asp:UpdateProgress ID="UpdateProgress" runat="server" DynamicLayout="false" DisplayAfter="1" OnLoad="UpdateProgress_Load" >
                                                    <ProgressTemplate>
                                                        <img alt="" src="Images\indicator.gif" />&nbsp;<asp:Label ID="Label4" runat="server" meta:resourcekey="SERVICE_NAME_PROSESSING" />
                                                    </ProgressTemplate>
                                                </asp:UpdateProgress>
                                            </span>
                                        </td>
                                    </tr>
                                    <tr><td style="white-space:nowrap" colspan="2">
                                        <asp:Label ID="lblNotFound" runat="server" 
                                            Text="Не обнаружены" meta:resourceKey="NOT_FOUND_BATCHS"></asp:Label>
                                        <asp:Label ID="lblFound" runat="server" 
                                            Text="В некоторых пакетах обнаружены документы, не участвующие в обработке." 
                                            ForeColor="Red" meta:resourceKey="FOUND_BATCHS"></asp:Label>
                                        </td></tr>
                                    <tr><td style="white-space:nowrap" colspan="2">
                                        <asp:Label ID="lblFoundBatchs" runat="server" Text=""/>
                                        </td></tr>
                                    <!--Текущее состояние-->
                                    <tr><td style="white-space:nowrap;" colspan="2">
                                        <asp:Label ID="lblCurrentState" runat="server" Text=""/>
                                        </td></tr>
                                    <!--Кнопки управления операцией-->
                                    <tr>
                                        <td valign="top" style="white-space:nowrap;" colspan="2">
                                            <asp:Button ID="btnRunArchive" runat="server" OnClick="btnRunService_Click" 
                                                Text="Пуск" meta:resourceKey="BTN_RUN_NAME"/>
                                            <asp:Button ID="btnCancel" runat="server" Visible="false" 
                                                OnClick="btnCancel_Click" Text="Stop" meta:resourceKey="BTN_CANCEL_NAME"/>
                                        </td>
                                    </tr>
                                    <tr><td style="white-space:nowrap;" colspan="2">
                                        <asp:Label ID="lblTimeDescription" runat="server" 
                                            Text="Операция может занять некоторое время."
                                            CssClass="smallFontDescription" 
                                            meta:resourcekey="SERVICE_TIME_DESCRIPTION"></asp:Label>&nbsp;
                                    </td></tr>
                                    <!--Краткая справка по операции-->        
                                    <tr><td colspan="2"><div style="width:50px">&nbsp;</div></td></tr>
                                    <tr><td colspan="2"><div class="smallDescription"><asp:Label ID="lblShortDescription" 
                                        runat="server" Text="Service description" meta:resourcekey="SERVICE_SHORT_DESCRIPTION" 
                                        ></asp:Label></div></td></tr>
                                </table>
                            </td>
                        </tr>
                        <!-- Место для информации об ошибках -->
                         <tr>
                                <td class="crPropPrompt" style="white-space:normal;color:Red;overflow:auto" >
                                    <asp:Label ID="lblErrorValue" runat="server"></asp:Label>
                                </td>
                        </tr>
                        </table>
                        <!--Таймер -->
                        <asp:Timer ID="timerProgressBar" runat="server" Interval="100" ontick="timerProgressBar_Tick"> </asp:Timer>                
                    
                </td>
            </tr>
        </ContentTemplate>
    </asp:UpdatePanel>
    <br />
</asp:Content>
