<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="ClientIdentifierSelectorAjax.ascx.cs" Inherits="ASP.clientidentifierselectorajax_ascx" ClassName="clientidentifierselectorajax_ascx_view" %>
<asp:Literal ID="litCriterion" runat="server" Text="Criterion: " meta:resourcekey="litCriterion"></asp:Literal>
<p>
    <asp:RadioButton ID="rbtnSourseImage" GroupName="ClientIdentifier" runat="server" AutoPostBack="True" OnCheckedChanged="GroupRBtns_CheckedChanged" />
    <asp:DropDownList ID="ddlSourseImage" runat="server" AppendDataBoundItems="True" 
        Width="140px">
        <asp:ListItem meta:resourcekey="notAvailable" Value="NoImagesDropDown"></asp:ListItem>
    </asp:DropDownList></p>

<p>
    <asp:RadioButton ID="rbtnBatchType" GroupName="ClientIdentifier" runat="server" AutoPostBack="True" OnCheckedChanged="GroupRBtns_CheckedChanged" />
    <asp:DropDownList ID="ddlBatchType" runat="server" AppendDataBoundItems="True" 
        Width="140px" />
</p>

<p>
    <asp:RadioButton ID="rbtnRegParam" GroupName="ClientIdentifier" runat="server" AutoPostBack="True" OnCheckedChanged="GroupRBtns_CheckedChanged" />
    <asp:TextBox ID="txtParamName" runat="server" Width="120px" AutoPostBack="True" OnTextChanged="txtParamName_TextChanged" />
</p>
<p>
    <asp:Literal ID="litValue" runat="server" Text="Value:" meta:resourcekey="litValue"></asp:Literal>
    <asp:TextBox ID="txtParamValue" runat="server" Width="120px" />
</p>
<p>
    <asp:CheckBox ID="chkBatchTypeDetails" runat="server" Visible="False"  meta:resourcekey="chkBatchTypeDetails"  />
    <asp:CheckBox ID="chkDocumentTypeDetails" runat="server" Visible="False"  meta:resourcekey="chkDocumentTypeDetails"  />
</p>

<!-- Ajax Extensions -->
<asp:AutoCompleteExtender ID="autoParamName" runat="server" TargetControlID="txtParamName"
    ServicePath="~/BatchZoneServices.asmx"  
    ServiceMethod="GetParamNames"
    UseContextKey="True"
    MinimumPrefixLength="1"
    CompletionListCssClass="AutoComplete"
    CompletionListHighlightedItemCssClass="AutoCompleteHighlighted" 
    CompletionListItemCssClass="AutoCompleteItem"
    CompletionSetCount="10"
    ContextKey="" 
    EnableCaching="True">
</asp:AutoCompleteExtender>

<asp:AutoCompleteExtender ID="autoParamValue" runat="server" TargetControlID="txtParamValue"
    ServicePath="~/BatchZoneServices.asmx"  
    ServiceMethod="GetParamValuesWithAllItem"
    UseContextKey ="True"   
    MinimumPrefixLength="0"
    CompletionListCssClass="AutoComplete"
    CompletionListHighlightedItemCssClass="AutoCompleteHighlighted"
    CompletionListItemCssClass="AutoCompleteItem"
    CompletionSetCount="0"
    ContextKey=""
    EnableCaching="True">
</asp:AutoCompleteExtender>
