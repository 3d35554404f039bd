<%@ Control Language="C#" AutoEventWireup="true" Inherits="DayCountSelector" %>
<asp:Label ID="lblPrompt" runat="server" Text=""></asp:Label>
<asp:TextBox ID="txtCount" runat="server" Width="30px" Text="10" MaxLength="3"></asp:TextBox>
<asp:Label ID="lblSuffix" runat="server" Text="" meta:resourcekey="DAY_LBL"></asp:Label>
<asp:RequiredFieldValidator ID="RFValidator" runat="server" ErrorMessage="Поле не может быть пустым" ControlToValidate="txtCount" Display="Dynamic" meta:resourcekey="NO_EMPTY_MSG"></asp:RequiredFieldValidator>
<asp:RegularExpressionValidator ID="REValidator" runat="server" ErrorMessage="Плохое значение поля" ControlToValidate="txtCount" Display="Dynamic" SetFocusOnError="true" ValidationExpression="([1-9])(\d*)" meta:resourcekey="BAD_FIELD_VALUE_MSG"></asp:RegularExpressionValidator>                        
