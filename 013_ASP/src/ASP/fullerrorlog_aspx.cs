/*
 * Builds the full error log page: a themed page on Filtered.master whose MainContent region holds
 * Save and Print version buttons, a rounded header, and a framed panel with a localized table
 * header above a paged, sortable grid of error events. The grid is bound by ID to a SqlDataSource
 * that calls the EventLog_GetAllErrors stored procedure with six parameters. The inherited
 * DataSelecting, RowCreated, ViewSorted, Save and PrintVersion handlers hook into that flow.
 * FrameworkInitialize builds the tree through the private builder methods, and each grid cell is
 * filled during data binding by handlers that read the current row with Eval.
 */
namespace ASP
{
  using System;
  using System.CodeDom.Compiler;
  using System.Diagnostics;
  using System.DirectoryServices;
  using System.Globalization;
  using System.Runtime.CompilerServices;
  using System.Web;
  using System.Web.Security;
  using System.Web.Services;
  using System.Web.SessionState;
  using System.Web.UI;
  using System.Web.UI.HtmlControls;
  using System.Web.UI.WebControls;
  using System.Web.UI.WebControls.WebParts;
  [CompilerGlobalScope]
  public class fullerrorlog_aspx : FullErrorLog, IHttpHandler
  {
    /// <summary>
    /// Set by the first instance's constructor so the dependency list below is built only once and
    /// then shared by every later request for this page type.
    /// </summary>
    private static bool __initialized;
    private static object __stringResource;
    /// <summary>
    /// Holds the wrapped form of the sixteen file paths. FrameworkInitialize hands it to
    /// AddWrappedFileDependencies on every request.
    /// </summary>
    private static object __fileDependencies;
    [DebuggerNonUserCode]
    public fullerrorlog_aspx()
      : base()
    {
      // Set before the static block so page-relative lookups, such as local resources and the
      // dependency paths, resolve against this page.
      this.AppRelativeVirtualPath = "~/FullErrorLog.aspx";
      if (!ASP.fullerrorlog_aspx.__initialized)
      {
        ASP.fullerrorlog_aspx.__stringResource = null;
        // Lists the page, its code file, the three master pages in the chain and each user control
        // with its code file. A change to any of them counts as a change the page depends on.
        string[] filePaths = new string[16] { "~/TableHeader.ascx", "~/FullErrorLog.aspx.cs", "~/Filtered.master", "~/BlueRoundedFooter.ascx", "~/Filtered.master.cs", "~/TableHeader.ascx.cs", "~/BlueRoundedHeader.ascx", "~/BlueRoundedFooter.ascx.cs", "~/Monitoring.master.cs", "~/Monitoring.master", "~/FullErrorLog.aspx", "~/Project.master", "~/Project.master.cs", "~/BlueRoundedHeader.ascx.cs", "~/RoundedHeader.ascx.cs", "~/RoundedHeader.ascx" };
        ASP.fullerrorlog_aspx.__fileDependencies = (object) this.GetWrappedFileDependencies(filePaths);
        ASP.fullerrorlog_aspx.__initialized = true;
      }
      // ScriptTimeout is in seconds, so 30000000 allows each request on this page to run for about
      // 347 days before ASP.NET ends it.
      this.Server.ScriptTimeout = 30000000;
    }

    /// <summary>
    /// Creates the Save button and stores it in the inherited btnSave field before configuring it,
    /// so code in the base class can reach it.
    /// </summary>
    [DebuggerNonUserCode]
    private Button __BuildControlbtnSave()
    {
      Button @this = new Button();
      this.btnSave = @this;
      @this.TemplateControl = (TemplateControl) this;
      @this.ApplyStyleSheetSkin((Page) this);
      @this.ID = "btnSave";
      // The literal text is immediately replaced by the SAVE_BUTTON.Text local resource two lines
      // down, so the resource is what is displayed.
      @this.Text = (string) "Save";
      // CausesValidation false means a click posts back without running any validators on the
      // page.
      @this.CausesValidation = false;
      // With UseSubmitBehavior false the button renders as a plain input button that posts back
      // through script rather than as a form submit.
      @this.UseSubmitBehavior = false;
      @this.Text = Convert.ToString(this.GetLocalResourceObject("SAVE_BUTTON.Text"), (IFormatProvider) CultureInfo.CurrentCulture);
      // The click is routed to the inherited Save handler after the postback is processed.
      @this.Click += new EventHandler(this.Save);
      return @this;
    }

    /// <summary>
    /// Mirrors the Save button builder but wires the inherited PrintVersion handler and takes its
    /// caption from PRINT_VERSION_BUTTON.Text.
    /// </summary>
    [DebuggerNonUserCode]
    private Button __BuildControlbtnPrintVersion()
    {
      Button @this = new Button();
      this.btnPrintVersion = @this;
      @this.TemplateControl = (TemplateControl) this;
      @this.ApplyStyleSheetSkin((Page) this);
      @this.ID = "btnPrintVersion";
      @this.Text = (string) "Print version";
      @this.CausesValidation = false;
      @this.UseSubmitBehavior = false;
      @this.Text = Convert.ToString(this.GetLocalResourceObject("PRINT_VERSION_BUTTON.Text"), (IFormatProvider) CultureInfo.CurrentCulture);
      @this.Click += new EventHandler(this.PrintVersion);
      return @this;
    }

    [DebuggerNonUserCode]
    private roundedheader_ascx __BuildControlroundedHeader()
    {
      // This header is created directly as its class, while the table header below is loaded
      // through LoadControl from its .ascx path. Both are initialized against the page before use.
      roundedheader_ascx @this = new roundedheader_ascx();
      this.roundedHeader = @this;
      ((UserControl) @this).InitializeAsUserControl((Page) this.Page);
      @this.ID = "roundedHeader";
      return @this;
    }

    [DebuggerNonUserCode]
    private tableheader_ascx __BuildControltableHeader()
    {
      tableheader_ascx @this = ((tableheader_ascx)(this.LoadControl("~/TableHeader.ascx")));
      this.tableHeader = @this;
      ((UserControl) @this).InitializeAsUserControl((Page) this.Page);
      @this.ID = "tableHeader";
      // This text is only a placeholder. The next line overwrites it with the
      // ERROR_LOG_HEADER.Text resource for the current UI culture.
      @this.Text = (string) "Журнал ошибок:";
      @this.Text = Convert.ToString(this.GetLocalResourceObject("ERROR_LOG_HEADER.Text"), (IFormatProvider) CultureInfo.CurrentCulture);
      return @this;
    }

    /// <summary>
    /// Wraps the table header control in a panel styled with the TableHeader CSS class, with
    /// whitespace literals kept around it as in the markup.
    /// </summary>
    [DebuggerNonUserCode]
    private Panel __BuildControlPanel2()
    {
      Panel @this = new Panel();
      this.Panel2 = @this;
      @this.ApplyStyleSheetSkin((Page) this);
      @this.ID = "Panel2";
      ((WebControl) @this).CssClass = "TableHeader";
      IParserAccessor parserAccessor1 = (IParserAccessor) @this;
      parserAccessor1.AddParsedSubObject((object) new LiteralControl("\r\n            "));
      tableheader_ascx child = this.__BuildControltableHeader();
      parserAccessor1.AddParsedSubObject((object) child);
      parserAccessor1.AddParsedSubObject((object) new LiteralControl("\r\n        "));
      return @this;
    }

    /// <summary>
    /// Shown by the grid's empty-data template when the select returns no rows.
    /// </summary>
    [DebuggerNonUserCode]
    private DataBoundLiteralControl __BuildControl__control3()
    {
      // Two static slots and one bound slot render in the order static 0, bound 0, static 1, so
      // the bound message sits between two whitespace strings.
      DataBoundLiteralControl literalControl = new DataBoundLiteralControl(2, 1);
      literalControl.TemplateControl = (TemplateControl) this;
      literalControl.SetStaticString(0, "\r\n                ");
      literalControl.SetStaticString(1, "\r\n            ");
      literalControl.DataBinding += new EventHandler(this.__DataBind__control3);
      return literalControl;
    }

    /// <summary>
    /// Runs when the empty-data row is data-bound. It fills the single bound slot with the result
    /// of Utility.IIF applied to the grid's EmptyDataText and the MSG_NO_ERRORS local resource.
    /// </summary>
    public void __DataBind__control3(object sender, EventArgs e)
    {
      DataBoundLiteralControl boundLiteralControl = (DataBoundLiteralControl) sender;
      GridViewRow bindingContainer = (GridViewRow) boundLiteralControl.BindingContainer;
      boundLiteralControl.SetDataBoundString(0, Convert.ToString(Utility.IIF(this.errorsView.EmptyDataText, this.GetLocalResourceObject("MSG_NO_ERRORS").ToString()), (IFormatProvider) CultureInfo.CurrentCulture));
    }

    [DebuggerNonUserCode]
    private void __BuildControl__control2(Control __ctrl)
    {
      DataBoundLiteralControl boundLiteralControl = this.__BuildControl__control3();
      ((IParserAccessor) __ctrl).AddParsedSubObject((object) boundLiteralControl);
    }

    [DebuggerNonUserCode]
    private Image __BuildControl__control7()
    {
      // The image has a fixed ID, which works because each grid row is its own naming container.
      Image @this = new Image();
      @this.TemplateControl = (TemplateControl) this;
      @this.ApplyStyleSheetSkin((Page) this);
      @this.ID = "imgEvent";
      ((Control) @this).DataBinding += new EventHandler(this.__DataBinding__control7);
      return @this;
    }

    /// <summary>
    /// Runs per grid row. Eval reads EventType from the row currently being bound, and the integer
    /// is mapped to an image URL by Utility.GetEventImageUrl. A DBNull EventType makes
    /// Convert.ToInt32 throw InvalidCastException.
    /// </summary>
    public void __DataBinding__control7(object sender, EventArgs e)
    {
      Image image = (Image) sender;
      IDataItemContainer bindingContainer = (IDataItemContainer) image.BindingContainer;
      image.ImageUrl = Convert.ToString((object) Utility.GetEventImageUrl(Convert.ToInt32(this.Eval("EventType"))), (IFormatProvider) CultureInfo.CurrentCulture);
    }

    [DebuggerNonUserCode]
    private Label __BuildControl__control8()
    {
      Label @this = new Label();
      @this.TemplateControl = (TemplateControl) this;
      @this.ApplyStyleSheetSkin((Page) this);
      @this.ID = "lblDate";
      ((Control) @this).DataBinding += new EventHandler(this.__DataBinding__control8);
      return @this;
    }

    /// <summary>
    /// Shows the row's Date value as text formatted with the current culture, for example a
    /// DateTime rendered in the browser-selected culture.
    /// </summary>
    public void __DataBinding__control8(object sender, EventArgs e)
    {
      Label label = (Label) sender;
      IDataItemContainer bindingContainer = (IDataItemContainer) label.BindingContainer;
      label.Text = Convert.ToString(this.Eval("Date"), (IFormatProvider) CultureInfo.CurrentCulture);
    }

    /// <summary>
    /// Builds one cell of the date column: a one-row table with the event image in a padded cell
    /// and the date label beside it.
    /// </summary>
    [DebuggerNonUserCode]
    private void __BuildControl__control6(Control __ctrl)
    {
      IParserAccessor parserAccessor = (IParserAccessor) __ctrl;
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n                        <table cellpadding=\"0\" cellspacing=\"0\"><tr>\r\n                            <td style=\"padding-left: 2px; padding-right: 2px\">\r\n                                "));
      Image child1 = this.__BuildControl__control7();
      parserAccessor.AddParsedSubObject((object) child1);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n                            </td><td>\r\n                                "));
      Label child2 = this.__BuildControl__control8();
      parserAccessor.AddParsedSubObject((object) child2);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n                            </td>\r\n                        </tr></table>                       \r\n                    "));
    }

    [DebuggerNonUserCode]
    private TemplateField __BuildControl__control5()
    {
      TemplateField templateField = new TemplateField();
      // The template is bindable, but no extraction method is passed, so values only flow from
      // data to controls and are never read back for updates.
      templateField.ItemTemplate = (ITemplate) new CompiledBindableTemplateBuilder(new BuildTemplateMethod(this.__BuildControl__control6), (ExtractTemplateValuesMethod) null);
      // Sorting this column orders by Id, not by Date.
      templateField.SortExpression = "Id";
      templateField.HeaderText = Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_DATE.HeaderText"), (IFormatProvider) CultureInfo.CurrentCulture);
      return templateField;
    }

    [DebuggerNonUserCode]
    private Label __BuildControl__control11()
    {
      Label @this = new Label();
      @this.TemplateControl = (TemplateControl) this;
      @this.ApplyStyleSheetSkin((Page) this);
      @this.ID = "lblType";
      ((Control) @this).DataBinding += new EventHandler(this.__DataBinding__control11);
      return @this;
    }

    /// <summary>
    /// Converts EventType to an integer and shows the event name that ResourceHelper.LoadEventName
    /// returns for it. A DBNull value throws on the conversion.
    /// </summary>
    public void __DataBinding__control11(object sender, EventArgs e)
    {
      Label label = (Label) sender;
      IDataItemContainer bindingContainer = (IDataItemContainer) label.BindingContainer;
      label.Text = Convert.ToString((object) ResourceHelper.LoadEventName(Convert.ToInt32(this.Eval("EventType"))), (IFormatProvider) CultureInfo.CurrentCulture);
    }

    [DebuggerNonUserCode]
    private void __BuildControl__control10(Control __ctrl)
    {
      IParserAccessor parserAccessor = (IParserAccessor) __ctrl;
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n                        "));
      Label child = this.__BuildControl__control11();
      parserAccessor.AddParsedSubObject((object) child);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n                    "));
    }

    [DebuggerNonUserCode]
    private TemplateField __BuildControl__control9()
    {
      TemplateField templateField = new TemplateField();
      templateField.ItemTemplate = (ITemplate) new CompiledBindableTemplateBuilder(new BuildTemplateMethod(this.__BuildControl__control10), (ExtractTemplateValuesMethod) null);
      // The literal header is overwritten by the GRID_FIELD_EVENT_TYPE.HeaderText resource on the
      // next lines, and sorting uses the raw EventType column.
      templateField.HeaderText = (string) "EventType";
      templateField.SortExpression = "EventType";
      templateField.HeaderText = Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_EVENT_TYPE.HeaderText"), (IFormatProvider) CultureInfo.CurrentCulture);
      return templateField;
    }

    [DebuggerNonUserCode]
    private BoundField __BuildControl__control12()
    {
      // The Details column has no SortExpression, so its header is not a sort link. Header and
      // cells are both fixed at 35 percent of the grid width.
      BoundField boundField = new BoundField();
      boundField.DataField = "Details";
      boundField.HeaderText = "Details";
      boundField.HeaderStyle.Width = new Unit(35.0, UnitType.Percentage);
      boundField.ItemStyle.Width = new Unit(35.0, UnitType.Percentage);
      boundField.HeaderText = Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_DETAILS.HeaderText"), (IFormatProvider) CultureInfo.CurrentCulture);
      return boundField;
    }

    [DebuggerNonUserCode]
    private BoundField __BuildControl__control13()
    {
      // Batch names are sortable and left-aligned in their cells.
      BoundField boundField = new BoundField();
      boundField.HeaderText = "BatchName";
      boundField.DataField = "BatchName";
      boundField.SortExpression = "BatchName";
      ((TableItemStyle) boundField.ItemStyle).HorizontalAlign = HorizontalAlign.Left;
      boundField.HeaderText = Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_BATCH_NAME.HeaderText"), (IFormatProvider) CultureInfo.CurrentCulture);
      return boundField;
    }

    [DebuggerNonUserCode]
    private BoundField __BuildControl__control14()
    {
      BoundField boundField = new BoundField();
      boundField.DataField = "Workstation";
      boundField.HeaderText = "Workstation";
      boundField.SortExpression = "Workstation";
      boundField.HeaderText = Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_WORKSTATION.HeaderText"), (IFormatProvider) CultureInfo.CurrentCulture);
      return boundField;
    }

    [DebuggerNonUserCode]
    private Label __BuildControl__control17()
    {
      Label @this = new Label();
      @this.TemplateControl = (TemplateControl) this;
      @this.ApplyStyleSheetSkin((Page) this);
      @this.ID = "lblRole";
      ((Control) @this).DataBinding += new EventHandler(this.__DataBinding__control17);
      return @this;
    }

    /// <summary>
    /// Passes the integer RoleType and an HTML-encoded RoleName to ResourceHelper.LoadRoleName.
    /// Encoding before the call keeps markup in a stored role name from reaching the label's text
    /// as HTML.
    /// </summary>
    public void __DataBinding__control17(object sender, EventArgs e)
    {
      Label label = (Label) sender;
      IDataItemContainer bindingContainer = (IDataItemContainer) label.BindingContainer;
      label.Text = Convert.ToString((object) ResourceHelper.LoadRoleName(Convert.ToInt32(this.Eval("RoleType")), HttpUtility.HtmlEncode(Convert.ToString(this.Eval("RoleName")))), (IFormatProvider) CultureInfo.CurrentCulture);
    }

    [DebuggerNonUserCode]
    private void __BuildControl__control16(Control __ctrl)
    {
      IParserAccessor parserAccessor = (IParserAccessor) __ctrl;
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n                        "));
      Label child = this.__BuildControl__control17();
      parserAccessor.AddParsedSubObject((object) child);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n                    "));
    }

    [DebuggerNonUserCode]
    private TemplateField __BuildControl__control15()
    {
      TemplateField templateField = new TemplateField();
      templateField.ItemTemplate = (ITemplate) new CompiledBindableTemplateBuilder(new BuildTemplateMethod(this.__BuildControl__control16), (ExtractTemplateValuesMethod) null);
      templateField.HeaderText = (string) "Role";
      // Sorting orders by the numeric RoleType, not by the displayed role name.
      templateField.SortExpression = "RoleType";
      templateField.HeaderText = Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_ROLE.HeaderText"), (IFormatProvider) CultureInfo.CurrentCulture);
      return templateField;
    }

    /// <summary>
    /// Adds the six columns in display order: date, event type, details, batch name, workstation
    /// and role. AutoGenerateColumns is off, so only these appear.
    /// </summary>
    [DebuggerNonUserCode]
    private void __BuildControl__control4(DataControlFieldCollection __ctrl)
    {
      TemplateField field1 = this.__BuildControl__control5();
      __ctrl.Add((DataControlField) field1);
      TemplateField field2 = this.__BuildControl__control9();
      __ctrl.Add((DataControlField) field2);
      BoundField field3 = this.__BuildControl__control12();
      __ctrl.Add((DataControlField) field3);
      BoundField field4 = this.__BuildControl__control13();
      __ctrl.Add((DataControlField) field4);
      BoundField field5 = this.__BuildControl__control14();
      __ctrl.Add((DataControlField) field5);
      TemplateField field6 = this.__BuildControl__control15();
      __ctrl.Add((DataControlField) field6);
    }

    [DebuggerNonUserCode]
    private GridView __BuildControlerrorsView()
    {
      GridView @this = new GridView();
      this.errorsView = @this;
      @this.ApplyStyleSheetSkin((Page) this);
      // The empty-data template is a plain, non-bindable template built from the message literal
      // above.
      @this.EmptyDataTemplate = (ITemplate) new CompiledTemplateBuilder(new BuildTemplateMethod(this.__BuildControl__control2));
      @this.ID = "errorsView";
      // Binding by DataSourceID makes the grid pull its rows from errorsSource itself, so no
      // explicit DataBind call is needed.
      @this.DataSourceID = "errorsSource";
      @this.AutoGenerateColumns = false;
      @this.CellPadding = 4;
      // Paging and sorting are delegated to the data source. With 20 rows per page, for example,
      // 45 returned rows give three pages and the last page shows 5.
      @this.AllowPaging = true;
      @this.AllowSorting = true;
      @this.PageSize = 20;
      @this.Width = new Unit(100.0, UnitType.Percentage);
      // With view state off, the grid rebinds from errorsSource on each request, which runs the
      // stored procedure again on every postback.
      @this.EnableViewState = false;
      this.__BuildControl__control4(@this.Columns);
      // RowCreated fires for each row as it is created. Sorted fires after a header click changes
      // the sort, and both go to inherited handlers.
      @this.RowCreated += new GridViewRowEventHandler(this.RowCreated);
      @this.Sorted += new EventHandler(this.ViewSorted);
      return @this;
    }

    [DebuggerNonUserCode]
    private Panel __BuildControlPanel1()
    {
      Panel @this = new Panel();
      this.Panel1 = @this;
      @this.TemplateControl = (TemplateControl) this;
      ((WebControl) @this).SkinID = "TableFramePanel";
      @this.ApplyStyleSheetSkin((Page) this);
      @this.ID = "Panel1";
      IParserAccessor parserAccessor1 = (IParserAccessor) @this;
      parserAccessor1.AddParsedSubObject((object) new LiteralControl("\r\n        "));
      Panel child1 = this.__BuildControlPanel2();
      parserAccessor1.AddParsedSubObject((object) child1);
      parserAccessor1.AddParsedSubObject((object) new LiteralControl("\r\n        "));
      GridView child2 = this.__BuildControlerrorsView();
      parserAccessor1.AddParsedSubObject((object) child2);
      parserAccessor1.AddParsedSubObject((object) new LiteralControl("\r\n    "));
      return @this;
    }

    /// <summary>
    /// projectId is sent as an Int32 and defaults to -1 when nothing else sets it.
    /// </summary>
    [DebuggerNonUserCode]
    private Parameter __BuildControl__control19()
    {
      Parameter parameter = new Parameter();
      parameter.Name = "projectId";
      parameter.Type = TypeCode.Int32;
      parameter.DefaultValue = "-1";
      return parameter;
    }

    [DebuggerNonUserCode]
    private Parameter __BuildControl__control20()
    {
      Parameter parameter = new Parameter();
      parameter.Name = "roleType";
      // A DBNull-typed parameter converts its value to DBNull, so unless DataSelecting replaces
      // it, the procedure receives NULL for roleType. The same holds for dateFrom, dateTo and
      // errorDescription.
      parameter.Type = TypeCode.DBNull;
      return parameter;
    }

    [DebuggerNonUserCode]
    private Parameter __BuildControl__control21()
    {
      Parameter parameter = new Parameter();
      parameter.Name = "dateFrom";
      parameter.Type = TypeCode.DBNull;
      return parameter;
    }

    [DebuggerNonUserCode]
    private Parameter __BuildControl__control22()
    {
      Parameter parameter = new Parameter();
      parameter.Name = "dateTo";
      parameter.Type = TypeCode.DBNull;
      return parameter;
    }

    [DebuggerNonUserCode]
    private Parameter __BuildControl__control23()
    {
      // projectAssociate is sent as an Int32 and defaults to 0.
      Parameter parameter = new Parameter();
      parameter.Name = "projectAssociate";
      parameter.Type = TypeCode.Int32;
      parameter.DefaultValue = "0";
      return parameter;
    }

    [DebuggerNonUserCode]
    private Parameter __BuildControl__control24()
    {
      Parameter parameter = new Parameter();
      parameter.Name = "errorDescription";
      parameter.Type = TypeCode.DBNull;
      return parameter;
    }

    /// <summary>
    /// Adds the six select parameters in a fixed order, each looked up by name when the stored
    /// procedure is called.
    /// </summary>
    [DebuggerNonUserCode]
    private void __BuildControl__control18(ParameterCollection __ctrl)
    {
      Parameter parameter1 = this.__BuildControl__control19();
      __ctrl.Add(parameter1);
      Parameter parameter2 = this.__BuildControl__control20();
      __ctrl.Add(parameter2);
      Parameter parameter3 = this.__BuildControl__control21();
      __ctrl.Add(parameter3);
      Parameter parameter4 = this.__BuildControl__control22();
      __ctrl.Add(parameter4);
      Parameter parameter5 = this.__BuildControl__control23();
      __ctrl.Add(parameter5);
      Parameter parameter6 = this.__BuildControl__control24();
      __ctrl.Add(parameter6);
    }

    [DebuggerNonUserCode]
    private SqlDataSource __BuildControlerrorsSource()
    {
      SqlDataSource @this = new SqlDataSource();
      this.errorsSource = @this;
      @this.TemplateControl = (TemplateControl) this;
      @this.ID = "errorsSource";
      @this.SelectCommand = "EventLog_GetAllErrors";
      // SelectCommand is treated as a stored procedure name, not as SQL text.
      @this.SelectCommandType = SqlDataSourceCommandType.StoredProcedure;
      this.__BuildControl__control18(@this.SelectParameters);
      // DataSelecting runs just before each select, giving the base class a chance to set or
      // change the parameter values on the command.
      @this.Selecting += new SqlDataSourceSelectingEventHandler(this.DataSelecting);
      return @this;
    }

    /// <summary>
    /// Fills the MainContent region in this order: the button row, two line breaks, the rounded
    /// header, the framed grid panel, and the non-visual data source.
    /// </summary>
    [DebuggerNonUserCode]
    private void __BuildControlContent2(Control __ctrl)
    {
      IParserAccessor parserAccessor = (IParserAccessor) __ctrl;
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n    <table cellspacing=\"0\" cellpadding=\"0\"><tr>\r\n        <td>\r\n            "));
      Button child1 = this.__BuildControlbtnSave();
      parserAccessor.AddParsedSubObject((object) child1);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n        </td>\r\n        <td width=\"2\"></td>\r\n        <td>\r\n            "));
      Button child2 = this.__BuildControlbtnPrintVersion();
      parserAccessor.AddParsedSubObject((object) child2);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n        </td>\r\n    </tr></table>\r\n    <br />\r\n    <br />\r\n    "));
      roundedheader_ascx child3 = this.__BuildControlroundedHeader();
      parserAccessor.AddParsedSubObject((object) child3);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n    "));
      Panel child4 = this.__BuildControlPanel1();
      parserAccessor.AddParsedSubObject((object) child4);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n    "));
      SqlDataSource child5 = this.__BuildControlerrorsSource();
      parserAccessor.AddParsedSubObject((object) child5);
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n\r\n"));
    }

    [DebuggerNonUserCode]
    private void __BuildControlTree(ASP.fullerrorlog_aspx __ctrl)
    {
      // Master page and theme are set here, during framework initialization, which is early enough
      // for them to take effect.
      __ctrl.MasterPageFile = "~/Filtered.master";
      __ctrl.Title = "Untitled Page";
      // With UICulture set to auto, InitializeCulture can take the UI culture from the browser's
      // language header. It is called before any resource is read, so the title and every caption
      // below use that culture.
      __ctrl.UICulture = "auto";
      __ctrl.Theme = "DefaultTheme";
      __ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Never;
      __ctrl.MaintainScrollPositionOnPostBack = true;
      this.InitializeCulture();
      // The content builder runs when the master page instantiates its MainContent placeholder,
      // not here.
      this.AddContentTemplate("MainContent", (ITemplate) new CompiledTemplateBuilder(new BuildTemplateMethod(this.__BuildControlContent2)));
      IParserAccessor parserAccessor = (IParserAccessor) __ctrl;
      parserAccessor.AddParsedSubObject((object) new LiteralControl("\r\n\r\n"));
      // Replaces the Untitled Page title set above with the PAGE_NAME.Title local resource.
      object @localResourceObject = this.GetLocalResourceObject("PAGE_NAME.Title");
      IFormatProvider currentCulture = (IFormatProvider) CultureInfo.CurrentCulture;
      string str = Convert.ToString(@localResourceObject, currentCulture);
      __ctrl.Title = str;
    }

    [DebuggerNonUserCode]
    protected override void FrameworkInitialize()
    {
      // The base setup runs first, then the string resources, the control tree and the file
      // dependencies are attached in that order.
      base.FrameworkInitialize();
      this.SetStringResourcePointer(ASP.fullerrorlog_aspx.__stringResource, 0);
      // Builds the whole control tree, including every builder method in this class, before the
      // page lifecycle events run.
      this.__BuildControlTree(this);
      this.AddWrappedFileDependencies(ASP.fullerrorlog_aspx.__fileDependencies);
      // Turns on request validation, so form, query string and cookie values are checked as they
      // are first read.
      this.Request.ValidateInput();
    }

    [DebuggerNonUserCode]
    public override int GetTypeHashCode()
    {
      return 245149156;
    }

    [DebuggerNonUserCode]
    public override void ProcessRequest(HttpContext context)
    {
      base.ProcessRequest(context);
    }
  }
}
