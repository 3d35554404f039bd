<%@ Page Language="C#" MasterPageFile="~/Monitoring.master" AutoEventWireup="true" CodeBehind="AdministrationUi.aspx.cs" Inherits="FilterSettingsPage" Theme="DefaultTheme" ViewStateEncryptionMode="Never" MaintainScrollPositionOnPostBack="true" Title="<%$ Resources:FiltersResource, FILTER_SETTINGS_PAGE_TITLE %>" %>
<%@ Register Src="RoundedHeader.ascx" TagName="RoundedHeader" TagPrefix="uc1" %>

<asp:Content ID="Content1" ContentPlaceHolderID="MonitoringContent" runat="server">
    <div class="settingsPanel">
        <asp:Label ID="lblHeader" runat="server" Text="Создание нового фильтра" CssClass="SectionHeader"></asp:Label>            

        <div class="filterPanel">
            <uc1:RoundedHeader ID="roundedHeader" runat="server" />
            <div class="filterSettingsHeader">
                <asp:Label ID="Label1" runat="server" Text="<%$ Resources:FiltersResource, FILTER_NAME %>"></asp:Label>
                <asp:TextBox ID="txtFilterName" runat="server" Width="200px"></asp:TextBox>
                <asp:RequiredFieldValidator ID="filterNameValidator" runat="server" ControlToValidate="txtFilterName" Display="Dynamic" EnableClientScript="true" ErrorMessage="<%$ Resources:FiltersResource, FILTER_NAME_REQUIRED %>"></asp:RequiredFieldValidator>
                <asp:CustomValidator ID="uniqueNameValidator" runat="server" ControlToValidate="txtFilterName" Display="Dynamic" ErrorMessage="<%$ Resources:FiltersResource, FILTER_NAME_ALREADY_EXISTS %>" OnServerValidate="UniqueNameValidate"></asp:CustomValidator>
            </div>

            <div class="filterSettingsBody" >
                <asp:PlaceHolder ID="placeHolder" runat="server"></asp:PlaceHolder>
            </div>
        </div>

        <div class="filterButtons">
            <asp:Button ID="btnSave" runat="server" SkinID="LeftButton" UseSubmitBehavior="false" ValidationGroup="CorrectFilterData" Text="<%$ Resources:FiltersResource, BUTTON_SAVE %>" OnClick="Save" />
            <asp:Button ID="btnDelete" runat="server" SkinID="ButtonInRow" CausesValidation="false" UseSubmitBehavior="false" Text="<%$ Resources:FiltersResource, BUTTON_DELETE %>" OnClick="Delete" />

            <asp:Button ID="btnCancel" runat="server" SkinID="RightButton" CausesValidation="false" UseSubmitBehavior="false" Text="<%$ Resources:FiltersResource, BUTTON_CANCEL %>" OnClick="Cancel" />
            <asp:Button ID="btnApply" runat="server" SkinID="RightButtonInRow" UseSubmitBehavior="false" CausesValidation="true" ValidationGroup="CorrectFilterData" Text="<%$ Resources:FiltersResource, BUTTON_APPLY %>" OnClick="Apply" />
        </div>
    
    </div>
</asp:Content>
