<%@ Page Language="VB" 
         Inherits="Torlatix.WelleLia.WebStations.Verification.Batches" 
         Culture="auto" UICulture="auto" Theme="DefaultTheme"
         MaintainScrollPositionOnPostBack="true" %>

<%@ Import Namespace="Torlatix.WelleLia.WebStations.Verification" %>
<%@ Import Namespace="Torlatix.WelleLia.WebStations.Common" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN"
	"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
	<meta http-equiv="X-UA-Compatible" content="IE=Edge" />
	<title></title>
	<link rel="shortcut icon" href="<%$Resources: NonLocalizedResources, TabIconPath %>" />
	
	<link type="text/css" rel="stylesheet" href="CSS/batchList.css" />
	
	<script type="text/javascript" src="Scripts/generalJS.js"></script>
	<script type="text/javascript" src="Scripts/SilverScreen/SilverScreen-1.0/SilverScreen.js"></script>
	<script type="text/javascript" src="Scripts/modalPopupPositioning.js"></script>
	<script type="text/javascript" src="Scripts/ajaxControlPatch.js"></script>
	<script type="text/javascript" src="Scripts/json2.js"></script>

	<asp:PlaceHolder ID="ScriptsPlaceHolder" runat="server">
<%= GetLocalResourceObject("ConfirmDelete") %>
	</asp:PlaceHolder>
</head>
<body id="mainBody" runat="server">
	<script type="text/javascript">
	    checkUnloadTime();
	</script>
<form id="mainForm" runat="server" class="header_MainFormClass">
<div >
<div id="mainDiv">
    <div id="headerDiv" runat="server">
		<script type="text/javascript" src="Scripts/HeaderScripts.js"></script>
	    <div>
		    <asp:Image ID="Image1" runat="server" ImageUrl='<%$Resources: GlobalResources, StationLogoImagePath %>' AlternateText='<%$Resources: GlobalResources, StationLogoText %>' />
	    </div>
	    <div class="header_UserTableDivClass">
		    <table>
			    <tr>
				    <td class="header_UserLabelClass"><asp:Literal ID="ProjectLabel" runat="server" /></td>
				    <td class="header_UserLabelClass"><asp:Literal ID="OperatorNameLabel" runat="server" /></td>
				    <td rowspan="2"><div id="userMenuDiv" class="header_UserMenuDivClass">
					    <asp:Image ID="Image2" runat="server" ImageUrl='<%$Resources: NonLocalizedResources, ExpandTriangleImagePath %>' AlternateText='<%$Resources: GlobalResources, UserMenuText %>' CssClass="header_UserMenuTriangleClass" />
				    </div></td>
			    </tr>
			    <tr>
				    <td class="header_UserLabelClass">
					    <asp:HyperLink ID="SelectProjectLink" runat="server" Text='<%$Resources: GlobalResources, SelectProject %>' />
				    </td>
				    <td class="header_UserLabelClass">
					    <asp:HyperLink ID="HyperLink1" runat="server" Text='<%$Resources: GlobalResources, LogOff %>' NavigateUrl='<%$Resources: NonLocalizedResources, LoginPagePath %>' />
				    </td>
			    </tr>
		    </table>
	    </div>
	    <div id="userMenuItemsDiv" class="header_UserMenuItemsDivClass">
		    <div class="header_LinkDivClass">
			    <asp:HyperLink ID="HyperLink2" runat="server" Text='<%$Resources: GlobalResources, Help %>' NavigateUrl="<%$Resources: HelpPath %>" CssClass="header_LinkClass" Target="_blank" />
		    </div>
	    </div>
	    <div class="header_BottomLineDivClass"></div>
    </div>
	<div class="batches_BackDivClass">
		<asp:Literal runat="server" Text="<%$Resources: BackSymbol%>" />
		<asp:HyperLink ID="QueueListLink" runat="server" Text="<%$Resources: BackText%>" CssClass="batches_BackLinkClass" />
	</div>
	<div class="batches_FilterDivClass">
		<asp:Label runat="server" Text="<%$Resources: BatchesHeader%>" CssClass="batches_BatchesHeaderClass" />
		<asp:DropDownList ID="FilterComboBox" runat="server" AutoPostBack="false" CssClass="batches_FilterComboClass">
			<asp:ListItem Value="6" Text="<%$Resources: GlobalResources, AllExceptProcessedFilter%>" />
			<asp:ListItem Value="1" Text="<%$Resources: GlobalResources, StageFilter%>" />
			<asp:ListItem Value="7" Text="<%$Resources: GlobalResources, CreationDateFilter%>" />
			<asp:ListItem Value="2" Text="<%$Resources: GlobalResources, NameFilter%>" />
			<asp:ListItem Value="3" Text="<%$Resources: GlobalResources, BatchTypeNameFilter%>" />
			<asp:ListItem Value="4" Text="<%$Resources: GlobalResources, IdFilter%>" />
			<asp:ListItem Value="5" Text="<%$Resources: GlobalResources, DocumentFilter%>" />
			<asp:ListItem Value="0" Text="<%$Resources: GlobalResources, NoneFilter%>" />
		</asp:DropDownList>
		<asp:TextBox ID="FilterParameter" runat="server" CssClass="batches_FilterParameterClass" />
		<asp:DropDownList ID="StageComboBox" runat="server" AutoPostBack="false" CssClass="batches_StageComboClass">
			<asp:ListItem Value="0" Text="<%$Resources: GlobalResources, ImportStage%>" />
			<asp:ListItem Value="1" Text="<%$Resources: GlobalResources, RecognitionStage%>" />
			<asp:ListItem Value="2" Text="<%$Resources: GlobalResources, InteractiveStage%>" />
			<asp:ListItem Value="3" Text="<%$Resources: GlobalResources, ExportStage%>" />
			<asp:ListItem Value="4" Text="<%$Resources: GlobalResources, ScriptStage%>" />
			<asp:ListItem Value="5" Text="<%$Resources: GlobalResources, ServiceStage%>" />
			<asp:ListItem Value="6" Text="<%$Resources: GlobalResources, ProcessedStage%>" />
			<asp:ListItem Value="7" Text="<%$Resources: GlobalResources, UserTypeStage%>" />
			<asp:ListItem Value="8" Text="<%$Resources: GlobalResources, OutOfWorkflowStage%>" />
		</asp:DropDownList>
		<asp:Label ID="FromLabel" runat="server" Text="<%$Resources: FromLabel%>" CssClass="batches_DateLabelClass" />
		<asp:TextBox ID="FromTextBox" runat="server" CssClass="batches_DateTextBoxClass" />
		<asp:Label ID="ToLabel" runat="server" Text="<%$Resources: ToLabel%>" CssClass="batches_DateLabelClass" />
		<asp:TextBox ID="ToTextBox" runat="server" CssClass="batches_DateTextBoxClass" />
		<asp:Button runat="server" Text="<%$Resources: ShowButton%>" CssClass="batches_FilterButtonClass" OnClick="ShowButtonClicked" />
	</div>
	<div class="batches_CommandTableDivClass">
		<table class="batches_CommandTableClass">
			<tr>
				<td class="batches_CommandTableCellClass">
					<asp:LinkButton ID="PropertiesButton" runat="server" Text="<%$Resources: PropertiesButton %>" CssClass="batches_CommandLinkClass" OnClick="PropertiesButtonClicked" />
				</td>
				<td id="PrioritySeparator1" runat="server" style="width: 1px;">&nbsp;</td>
				<td id="PrioritySeparator2" runat="server" class="batches_CommandTableSeparatorClass">&nbsp;</td>
				<td class="batches_CommandTableCellClass">
					<asp:LinkButton ID="PriorityButton" runat="server" Text="<%$Resources: PriorityButton %>" CssClass="batches_CommandLinkClass" OnClick="PriorityButtonClicked" />
				</td>
				<td>&nbsp;</td>
				<td class="batches_CommandTableCellClass">
					<asp:LinkButton ID="ExceptionsButton" runat="server" Text="<%$Resources: ExceptionsButton %>" CssClass="batches_CommandLinkClass" OnClick="ExceptionsButtonClicked" />
				</td>
				<td id="StageSeparator1" runat="server" style="width: 1px;">&nbsp;</td>
				<td id="StageSeparator2" runat="server" class="batches_CommandTableSeparatorClass">&nbsp;</td>
				<td class="batches_CommandTableCellClass">
					<asp:LinkButton ID="StageButton" runat="server" Text="<%$Resources: StageButton %>" CssClass="batches_CommandLinkClass" OnClick="StageButtonClicked" />
				</td>
				<td id="DeleteSeparator1" runat="server" style="width: 1px;">&nbsp;</td>
				<td id="DeleteSeparator2" runat="server" class="batches_CommandTableSeparatorClass">&nbsp;</td>
				<td class="batches_CommandTableCellClass">
					<asp:LinkButton ID="DeleteButton" runat="server" Text="<%$Resources: DeleteButton %>" CssClass="batches_CommandLinkClass" OnClick="DeleteButtonClicked" />
				</td>
			</tr>
		</table>
	</div>
	<div class="batches_BatchTableDivClass">
		<asp:GridView runat="server" ID="BatchTable" CssClass="table_TableClass" DataSourceID="CurrentBatchDataSource" SkinID="ItemTableSkin" OnRowCreated="RowCreated">
			<EmptyDataTemplate>
				<%# GetLocalResourceObject("NoBatches") %>
			</EmptyDataTemplate>
			<PagerStyle HorizontalAlign="Right" CssClass="table_PagerClass"/>
			<Columns>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Center" HeaderStyle-Width="20px" ItemStyle-HorizontalAlign="Center">
					<HeaderTemplate>
						<asp:CheckBox ID="selectAllCheckBox" runat="server" />
					</HeaderTemplate>
					<ItemTemplate>
						<asp:CheckBox ID="isRowSelectedCheckBox" runat="server" />
						<div id="rowBatchId" runat="server" style="display:none;"><%# Eval("Id")%></div>
					</ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Center" HeaderStyle-Width="50px" ItemStyle-HorizontalAlign="Center" SortExpression="Priority">
					<HeaderTemplate>
						<div>
							<asp:LinkButton CommandName="Sort" CommandArgument="Priority" runat="server"><asp:Image runat="server" ImageUrl='<%$Resources: NonLocalizedResources, PriorityColumnImagePath %>' /></asp:LinkButton>
						</div>
					</HeaderTemplate>
					<ItemTemplate>
						<asp:Image runat="server"
							Visible='<%# Eval("PriorityIconVisible")%>'
							ImageUrl='<%# Eval("PriorityIconUrl")%>' />
					</ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" SortExpression="Name">
					<HeaderTemplate>
						<asp:LinkButton runat="server" CommandName="Sort" CommandArgument="Name" Text="<%$Resources: GlobalResources, BatchNameColumn%>" CssClass="table_HeaderClass" />
					</HeaderTemplate>
					<ItemTemplate>
						<asp:LinkButton runat="server" Text='<%# Eval("Name")%>' CommandArgument='<%# Eval("Id")%>' OnCommand="OpenBatch" />
					</ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" SortExpression="BatchType">
					<HeaderTemplate>
						<asp:LinkButton runat="server" CommandName="Sort" CommandArgument="BatchType" Text="<%$Resources: GlobalResources, BatchTypeColumn%>" CssClass="table_HeaderClass" />
					</HeaderTemplate>
					<ItemTemplate><%# Eval("BatchType")%></ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left"
					SortExpression="StageName">
					<HeaderTemplate>
						<asp:LinkButton runat="server" CommandName="Sort" CommandArgument="StageName" Text="<%$Resources: GlobalResources, StageNameColumn%>" CssClass="table_HeaderClass" />
					</HeaderTemplate>
					<ItemTemplate><%# Eval("StageName")%></ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" SortExpression="CreationTime">
					<HeaderTemplate>
						<asp:LinkButton runat="server" CommandName="Sort" CommandArgument="CreationTime" Text="<%$Resources: GlobalResources, CreationTimeColumn%>" CssClass="table_HeaderClass" />
					</HeaderTemplate>
					<ItemTemplate><%# Eval("CreationTimeString")%></ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Center" HeaderStyle-Width="100px" ItemStyle-HorizontalAlign="Right" SortExpression="DocumentCount">
					<HeaderTemplate>
						<asp:LinkButton runat="server" CommandName="Sort" CommandArgument="DocumentCount" Text="<%$Resources: GlobalResources, DocumentsColumn%>" CssClass="table_HeaderClass" />
					</HeaderTemplate>
					<ItemTemplate><%# Eval("DocumentCount")%></ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Center" HeaderStyle-Width="100px" ItemStyle-HorizontalAlign="Right" SortExpression="PageCount">
					<HeaderTemplate>
						<asp:LinkButton runat="server" CommandName="Sort" CommandArgument="PageCount" Text="<%$Resources: GlobalResources, PagesColumn%>" CssClass="table_HeaderClass" />
					</HeaderTemplate>
					<ItemTemplate><%# Eval("PageCount")%></ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Center" HeaderStyle-Width="50px" ItemStyle-HorizontalAlign="Center" SortExpression="Id">
					<HeaderTemplate>
						<asp:LinkButton runat="server" CommandName="Sort" CommandArgument="Id" Text="<%$Resources: GlobalResources, IdColumn%>" CssClass="table_HeaderClass" />
					</HeaderTemplate>
					<ItemTemplate><%# Eval("Id")%></ItemTemplate>
				</asp:TemplateField>
				<asp:TemplateField HeaderStyle-HorizontalAlign="Center" HeaderStyle-Width="50px" ItemStyle-HorizontalAlign="Center" SortExpression="HasAttachments">
					<HeaderTemplate>
						<div>
							<asp:LinkButton CommandName="Sort" CommandArgument="HasAttachments" runat="server"><asp:Image runat="server" ImageUrl='<%$Resources: NonLocalizedResources, NoAttachmentsImagePath %>' /></asp:LinkButton>
						</div>
					</HeaderTemplate>
					<ItemTemplate>
						<asp:Image runat="server" ImageUrl='<%$Resources: NonLocalizedResources, NoAttachmentsImagePath %>' Visible='<%# Eval("HasAttachments")%>' />
					</ItemTemplate>
				</asp:TemplateField>
			</Columns>
		</asp:GridView>
	</div>
	<div class="batches_RefreshDivClass">
		<asp:LinkButton runat="server" Text="<%$Resources: RefreshButton %>" ID="RefreshButton" OnClick="RefreshButtonClicked" />
	</div>
	<div id="divForChangePriorityDialog" style="display: none;"></div>
	<asp:ObjectDataSource runat="Server" ID="CurrentBatchDataSource"
		TypeName="Torlatix.WelleLia.WebStations.Verification.BatchListDataSource"
		SelectMethod="GetBatches"
		SortParameterName="sortExpression">
		<SelectParameters>
			<asp:Parameter Name="filterType" Type="Int32" DefaultValue="0" />
			<asp:Parameter Name="stageType" Type="Int32" DefaultValue="0" />
			<asp:Parameter Name="batchName" Type="String" DefaultValue="" />
			<asp:Parameter Name="batchTypeName" Type="String" DefaultValue="" />
			<asp:Parameter Name="batchId" Type="Int32" DefaultValue="0" />
			<asp:Parameter Name="documentId" Type="Int32" DefaultValue="0" />
			<asp:Parameter Name="fromDate" Type="String" DefaultValue="" />
			<asp:Parameter Name="toDate" Type="String" DefaultValue="" />
		</SelectParameters>
	</asp:ObjectDataSource>
</div>
</div>
</form>
</body>
</html>
