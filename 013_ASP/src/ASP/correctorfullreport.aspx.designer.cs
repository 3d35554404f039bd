namespace ASP {
    
    
    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class correctorfullreport_aspx : CorrectorFullReport, System.Web.IHttpHandler {
        
        private static bool @__initialized;
        
        private static object @__stringResource;
        
        private static object @__fileDependencies;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public correctorfullreport_aspx() {
            string[] dependencies;
            this.AppRelativeVirtualPath = "~/CorrectorFullReport.aspx";
            if ((global::ASP.correctorfullreport_aspx.@__initialized == false)) {
                global::ASP.correctorfullreport_aspx.@__stringResource = null;
                dependencies = new string[16];
                dependencies[0] = "~/CorrectorFullReport.aspx";
                dependencies[1] = "~/TableHeader.ascx";
                dependencies[2] = "~/Filtered.master";
                dependencies[3] = "~/BlueRoundedFooter.ascx";
                dependencies[4] = "~/Filtered.master.cs";
                dependencies[5] = "~/TableHeader.ascx.cs";
                dependencies[6] = "~/BlueRoundedHeader.ascx";
                dependencies[7] = "~/BlueRoundedFooter.ascx.cs";
                dependencies[8] = "~/Monitoring.master.cs";
                dependencies[9] = "~/Monitoring.master";
                dependencies[10] = "~/Project.master";
                dependencies[11] = "~/Project.master.cs";
                dependencies[12] = "~/BlueRoundedHeader.ascx.cs";
                dependencies[13] = "~/RoundedHeader.ascx.cs";
                dependencies[14] = "~/RoundedHeader.ascx";
                dependencies[15] = "~/CorrectorFullReport.aspx.cs";
                global::ASP.correctorfullreport_aspx.@__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                global::ASP.correctorfullreport_aspx.@__initialized = true;
            }
            this.Server.ScriptTimeout = 30000000;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button @__BuildControlbtnSave() {
            System.Web.UI.WebControls.Button @__ctrl;
            #line 33 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Button();
            
            #line default
            #line hidden
            this.@btnSave = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 33 "CorrectorFullReport.aspx"
            @__ctrl.ID = "btnSave";
            
            #line default
            #line hidden
            
            #line 33 "CorrectorFullReport.aspx"
            @__ctrl.CausesValidation = false;
            
            #line default
            #line hidden
            
            #line 33 "CorrectorFullReport.aspx"
            @__ctrl.UseSubmitBehavior = false;
            
            #line default
            #line hidden
            
            #line 33 "CorrectorFullReport.aspx"
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_BTN_EXPORT_TO_CSV"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            
            #line 33 "CorrectorFullReport.aspx"
            @__ctrl.Click += new System.EventHandler(this.@Save);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button @__BuildControlbtnPrintVersion() {
            System.Web.UI.WebControls.Button @__ctrl;
            #line 34 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Button();
            
            #line default
            #line hidden
            this.@btnPrintVersion = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 34 "CorrectorFullReport.aspx"
            @__ctrl.ID = "btnPrintVersion";
            
            #line default
            #line hidden
            
            #line 34 "CorrectorFullReport.aspx"
            @__ctrl.Text = "Print version";
            
            #line default
            #line hidden
            
            #line 34 "CorrectorFullReport.aspx"
            @__ctrl.CausesValidation = false;
            
            #line default
            #line hidden
            
            #line 34 "CorrectorFullReport.aspx"
            @__ctrl.UseSubmitBehavior = false;
            
            #line default
            #line hidden
            
            #line 34 "CorrectorFullReport.aspx"
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("PRINT_VERSION_BUTTON.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            
            #line 34 "CorrectorFullReport.aspx"
            @__ctrl.Click += new System.EventHandler(this.PrintVersion);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::ASP.roundedheader_ascx @__BuildControlroundedHeader() {
            global::ASP.roundedheader_ascx @__ctrl;
            #line 38 "CorrectorFullReport.aspx"
            @__ctrl = new global::ASP.roundedheader_ascx();
            
            #line default
            #line hidden
            this.@roundedHeader = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            
            #line 38 "CorrectorFullReport.aspx"
            @__ctrl.ID = "roundedHeader";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::ASP.tableheader_ascx @__BuildControltableHeader() {
            global::ASP.tableheader_ascx @__ctrl;
            #line 40 "CorrectorFullReport.aspx"
            @__ctrl = ((global::ASP.tableheader_ascx)(this.LoadControl("~/TableHeader.ascx")));
            
            #line default
            #line hidden
            this.@tableHeader = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            
            #line 40 "CorrectorFullReport.aspx"
            @__ctrl.ID = "tableHeader";
            
            #line default
            #line hidden
            
            #line 40 "CorrectorFullReport.aspx"
            @__ctrl.Text = "Полный отчет по операторам корректировки:";
            
            #line default
            #line hidden
            
            #line 40 "CorrectorFullReport.aspx"
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("CORRECTORS_FULL_REPORT_HEADER.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel @__BuildControlPanel2() {
            System.Web.UI.WebControls.Panel @__ctrl;
            #line 39 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Panel();
            
            #line default
            #line hidden
            this.@Panel2 = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 39 "CorrectorFullReport.aspx"
            @__ctrl.ID = "Panel2";
            
            #line default
            #line hidden
            
            #line 39 "CorrectorFullReport.aspx"
            @__ctrl.CssClass = "TableHeader";
            
            #line default
            #line hidden
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 39 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            "));
            
            #line default
            #line hidden
            
            #line 40 "CorrectorFullReport.aspx"
            global::ASP.tableheader_ascx @__ctrl1 = this.@__BuildControltableHeader();
            
            #line default
            #line hidden
            
            #line 40 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 41 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.DataBoundLiteralControl @__BuildControl__control3() {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            #line 80 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.DataBoundLiteralControl(2, 1);
            
            #line default
            #line hidden
            @__ctrl.TemplateControl = this;
            #line 80 "CorrectorFullReport.aspx"
            @__ctrl.SetStaticString(0, "\r\n                ");
            
            #line default
            #line hidden
            #line 82 "CorrectorFullReport.aspx"
            @__ctrl.SetStaticString(1, "\r\n            ");
            
            #line default
            #line hidden
            
            #line 80 "CorrectorFullReport.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBind__control3);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        public void @__DataBind__control3(object sender, System.EventArgs e) {
            System.Web.UI.DataBoundLiteralControl @__ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));
            System.Web.UI.WebControls.GridViewRow BindingContainer = ((System.Web.UI.WebControls.GridViewRow)(@__ctrl.BindingContainer));
            #line 81 "CorrectorFullReport.aspx"
            @__ctrl.SetDataBoundString(0, System.Convert.ToString(this.GetLocalResourceObject("MSG_NO_CORRECTED_TASKS"), global::System.Globalization.CultureInfo.CurrentCulture));
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control2(System.Web.UI.Control @__ctrl) {
            
            #line 79 "CorrectorFullReport.aspx"
            System.Web.UI.DataBoundLiteralControl @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control3();
            
            #line default
            #line hidden
            
            #line 82 "CorrectorFullReport.aspx"
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            #line 82 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control7() {
            System.Web.UI.WebControls.Label @__ctrl;
            #line 94 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Label();
            
            #line default
            #line hidden
            #line default
            #line hidden
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 94 "CorrectorFullReport.aspx"
            @__ctrl.ID = "lblUserName";
            
            #line default
            #line hidden
            
            #line 94 "CorrectorFullReport.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control7);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        public void @__DataBinding__control7(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line 94 "CorrectorFullReport.aspx"
            @__ctrl.Text = System.Convert.ToString(System.Web.HttpUtility.HtmlEncode(SqlDBManager.GetUserFullName(global::System.Convert.ToString(this.Eval("UserName")))), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control6(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 93 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 94 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control7();
            
            #line default
            #line hidden
            
            #line 94 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 95 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control5() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            #line 92 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line default
            #line hidden
            
            #line 92 "CorrectorFullReport.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control6), null);
            
            #line default
            #line hidden
            
            #line 92 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "Operator";
            
            #line default
            #line hidden
            
            #line 92 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 92 "CorrectorFullReport.aspx"
            @__ctrl.SortExpression = "UserName";
            
            #line default
            #line hidden
            
            #line 92 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_OPERATOR.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.BoundField @__BuildControl__control8() {
            System.Web.UI.WebControls.BoundField @__ctrl;
            #line 103 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.BoundField();
            
            #line default
            #line hidden
            
            #line 103 "CorrectorFullReport.aspx"
            @__ctrl.DataField = "TaskId";
            
            #line default
            #line hidden
            
            #line 103 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "TaskId";
            
            #line default
            #line hidden
            
            #line 103 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 103 "CorrectorFullReport.aspx"
            @__ctrl.SortExpression = "TaskId";
            
            #line default
            #line hidden
            
            #line 103 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_TASKID.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.BoundField @__BuildControl__control9() {
            System.Web.UI.WebControls.BoundField @__ctrl;
            #line 104 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.BoundField();
            
            #line default
            #line hidden
            
            #line 104 "CorrectorFullReport.aspx"
            @__ctrl.DataField = "BatchName";
            
            #line default
            #line hidden
            
            #line 104 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "BatchName";
            
            #line default
            #line hidden
            
            #line 104 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 104 "CorrectorFullReport.aspx"
            @__ctrl.SortExpression = "BatchName";
            
            #line default
            #line hidden
            
            #line 104 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_BATCH_NAME.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control12() {
            System.Web.UI.WebControls.Label @__ctrl;
            #line 108 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Label();
            
            #line default
            #line hidden
            #line default
            #line hidden
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 108 "CorrectorFullReport.aspx"
            @__ctrl.ID = "lblStage";
            
            #line default
            #line hidden
            
            #line 108 "CorrectorFullReport.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control12);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        public void @__DataBinding__control12(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line 108 "CorrectorFullReport.aspx"
            @__ctrl.Text = System.Convert.ToString(ResourceHelper.LoadStageName(global::System.Convert.ToInt32(
                            #line default
                            #line hidden
                            this.Eval("StageType"))
                            
                            #line 108 "CorrectorFullReport.aspx"
                             , System.Web.HttpUtility.HtmlEncode(global::System.Convert.ToString(
                            #line default
                            #line hidden
                            this.Eval("StageName")))
                            ), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control11(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 107 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 108 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control12();
            
            #line default
            #line hidden
            
            #line 108 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 109 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control10() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            #line 106 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line default
            #line hidden
            
            #line 106 "CorrectorFullReport.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control11), null);
            
            #line default
            #line hidden
            
            #line 106 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "Stage";
            
            #line default
            #line hidden
            
            #line 106 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 106 "CorrectorFullReport.aspx"
            @__ctrl.SortExpression = "StageType";
            
            #line default
            #line hidden
            
            #line 106 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_STAGE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control15() {
            System.Web.UI.WebControls.Label @__ctrl;
            #line 112 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Label();
            
            #line default
            #line hidden
            #line default
            #line hidden
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 112 "CorrectorFullReport.aspx"
            @__ctrl.ID = "lblTotalTime";
            
            #line default
            #line hidden
            
            #line 112 "CorrectorFullReport.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control15);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        public void @__DataBinding__control15(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line 112 "CorrectorFullReport.aspx"
            @__ctrl.Text = System.Convert.ToString(Utility.GetTimeInHours(global::System.Convert.ToInt32(
                            #line default
                            #line hidden
                            this.Eval("TotalTime"))
                            
                            #line 112 "CorrectorFullReport.aspx"
                                                                               ), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control14(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 111 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 112 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control15();
            
            #line default
            #line hidden
            
            #line 112 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 113 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control13() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            #line 110 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line default
            #line hidden
            
            #line 110 "CorrectorFullReport.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control14), null);
            
            #line default
            #line hidden
            
            #line 110 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "TotalTime";
            
            #line default
            #line hidden
            
            #line 110 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 110 "CorrectorFullReport.aspx"
            @__ctrl.SortExpression = "TotalTime";
            
            #line default
            #line hidden
            
            #line 110 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_TOTAL_TIME.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control18() {
            System.Web.UI.WebControls.Label @__ctrl;
            #line 116 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Label();
            
            #line default
            #line hidden
            #line default
            #line hidden
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 116 "CorrectorFullReport.aspx"
            @__ctrl.ID = "lblDocCount";
            
            #line default
            #line hidden
            
            #line 116 "CorrectorFullReport.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control18);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        public void @__DataBinding__control18(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line 116 "CorrectorFullReport.aspx"
            @__ctrl.Text = System.Convert.ToString(((global::System.Convert.ToInt32(
                            #line default
                            #line hidden
                            this.Eval("DocumentCount"))
                            
                            #line 116 "CorrectorFullReport.aspx"
                                                                                ).ToString()) + (" (" + global::System.Convert.ToInt32(
                            #line default
                            #line hidden
                            this.Eval("PageCount")).ToString() + ")"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control17(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 115 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 116 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control18();
            
            #line default
            #line hidden
            
            #line 116 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 117 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control16() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            #line 114 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line default
            #line hidden
            
            #line 114 "CorrectorFullReport.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control17), null);
            
            #line default
            #line hidden
            
            #line 114 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "DocPageCount";
            
            #line default
            #line hidden
            
            #line 114 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 114 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_DOCCOUNT.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.BoundField @__BuildControl__control19() {
            System.Web.UI.WebControls.BoundField @__ctrl;
            #line 125 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.BoundField();
            
            #line default
            #line hidden
            
            #line 125 "CorrectorFullReport.aspx"
            @__ctrl.DataField = "RuleErrorDocCount";
            
            #line default
            #line hidden
            
            #line 125 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "RuleErrorDocCount";
            
            #line default
            #line hidden
            
            #line 125 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 125 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_RULE_ERRORS.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.BoundField @__BuildControl__control20() {
            System.Web.UI.WebControls.BoundField @__ctrl;
            #line 126 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.BoundField();
            
            #line default
            #line hidden
            
            #line 126 "CorrectorFullReport.aspx"
            @__ctrl.DataField = "RuleWarningDocCount";
            
            #line default
            #line hidden
            
            #line 126 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "RuleWarningDocCount";
            
            #line default
            #line hidden
            
            #line 126 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 126 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_RULE_WARNINGS.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.BoundField @__BuildControl__control21() {
            System.Web.UI.WebControls.BoundField @__ctrl;
            #line 127 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.BoundField();
            
            #line default
            #line hidden
            
            #line 127 "CorrectorFullReport.aspx"
            @__ctrl.DataField = "AssemblingErrorDocCount";
            
            #line default
            #line hidden
            
            #line 127 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "AssemblingErrorDocCount";
            
            #line default
            #line hidden
            
            #line 127 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 127 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_ASSEMBLING_ERRORS.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control24() {
            System.Web.UI.WebControls.Label @__ctrl;
            #line 132 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Label();
            
            #line default
            #line hidden
            #line default
            #line hidden
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 132 "CorrectorFullReport.aspx"
            @__ctrl.ID = "lblSpeed";
            
            #line default
            #line hidden
            
            #line 132 "CorrectorFullReport.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control24);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        public void @__DataBinding__control24(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line 132 "CorrectorFullReport.aspx"
            @__ctrl.Text = System.Convert.ToString(Utility.GetProcessingSpeed(global::System.Convert.ToInt32(
                            #line default
                            #line hidden
                            this.Eval("TotalTime"))
                            
                            #line 132 "CorrectorFullReport.aspx"
                                                                      , global::System.Convert.ToInt32(
                            #line default
                            #line hidden
                            this.Eval("PageCount"))
                            ), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control23(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 131 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 132 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control24();
            
            #line default
            #line hidden
            
            #line 132 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 133 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control22() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            #line 130 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line default
            #line hidden
            
            #line 130 "CorrectorFullReport.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control23), null);
            
            #line default
            #line hidden
            
            #line 130 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = "Speed";
            
            #line default
            #line hidden
            
            #line 130 "CorrectorFullReport.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 130 "CorrectorFullReport.aspx"
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_SPEED.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control4(System.Web.UI.WebControls.DataControlFieldCollection @__ctrl) {
            
            #line 91 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control5();
            
            #line default
            #line hidden
            
            #line 92 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp = ((System.Web.UI.WebControls.DataControlField)(@__ctrl1));
            
            #line default
            #line hidden
            
            #line 92 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp);
            
            #line default
            #line hidden
            
            #line 102 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control8();
            
            #line default
            #line hidden
            
            #line 103 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp1 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl2));
            
            #line default
            #line hidden
            
            #line 103 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp1);
            
            #line default
            #line hidden
            
            #line 102 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control9();
            
            #line default
            #line hidden
            
            #line 104 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp2 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl3));
            
            #line default
            #line hidden
            
            #line 104 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp2);
            
            #line default
            #line hidden
            
            #line 105 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control10();
            
            #line default
            #line hidden
            
            #line 106 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp3 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl4));
            
            #line default
            #line hidden
            
            #line 106 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp3);
            
            #line default
            #line hidden
            
            #line 109 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl5;
            @__ctrl5 = this.@__BuildControl__control13();
            
            #line default
            #line hidden
            
            #line 110 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp4 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl5));
            
            #line default
            #line hidden
            
            #line 110 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp4);
            
            #line default
            #line hidden
            
            #line 114 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl6;
            @__ctrl6 = this.@__BuildControl__control16();
            
            #line default
            #line hidden
            
            #line 114 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp5 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl6));
            
            #line default
            #line hidden
            
            #line 114 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp5);
            
            #line default
            #line hidden
            
            #line 124 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl7;
            @__ctrl7 = this.@__BuildControl__control19();
            
            #line default
            #line hidden
            
            #line 125 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp6 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl7));
            
            #line default
            #line hidden
            
            #line 125 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp6);
            
            #line default
            #line hidden
            
            #line 124 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl8;
            @__ctrl8 = this.@__BuildControl__control20();
            
            #line default
            #line hidden
            
            #line 126 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp7 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl8));
            
            #line default
            #line hidden
            
            #line 126 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp7);
            
            #line default
            #line hidden
            
            #line 124 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl9;
            @__ctrl9 = this.@__BuildControl__control21();
            
            #line default
            #line hidden
            
            #line 127 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp8 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl9));
            
            #line default
            #line hidden
            
            #line 127 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp8);
            
            #line default
            #line hidden
            
            #line 129 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl10;
            @__ctrl10 = this.@__BuildControl__control22();
            
            #line default
            #line hidden
            
            #line 130 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.DataControlField @__tmp9 = ((System.Web.UI.WebControls.DataControlField)(@__ctrl10));
            
            #line default
            #line hidden
            
            #line 130 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__tmp9);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.GridView @__BuildControlcorrectorsView() {
            System.Web.UI.WebControls.GridView @__ctrl;
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.GridView();
            
            #line default
            #line hidden
            this.@correctorsView = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 79 "CorrectorFullReport.aspx"
            @__ctrl.EmptyDataTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control2));
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.ID = "correctorsView";
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.DataSourceID = "correctorsSource";
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.AutoGenerateColumns = false;
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.CellPadding = 4;
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.AllowSorting = true;
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(100D, System.Web.UI.WebControls.UnitType.Percentage);
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.AllowPaging = true;
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.EnableViewState = false;
            
            #line default
            #line hidden
            
            #line 90 "CorrectorFullReport.aspx"
            this.@__BuildControl__control4(@__ctrl.Columns);
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.RowCreated += new System.Web.UI.WebControls.GridViewRowEventHandler(this.@RowCreated);
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__ctrl.Sorted += new System.EventHandler(this.@ViewSorted);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel @__BuildControlPanel1() {
            System.Web.UI.WebControls.Panel @__ctrl;
            #line 42 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Panel();
            
            #line default
            #line hidden
            this.@Panel1 = @__ctrl;
            @__ctrl.TemplateControl = this;
            
            #line 42 "CorrectorFullReport.aspx"
            @__ctrl.SkinID = "TableFramePanel";
            
            #line default
            #line hidden
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            
            #line 42 "CorrectorFullReport.aspx"
            @__ctrl.ID = "Panel1";
            
            #line default
            #line hidden
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 42 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            
            #line default
            #line hidden
            
            #line 39 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Panel @__ctrl1 = this.@__BuildControlPanel2();
            
            #line default
            #line hidden
            
            #line 39 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 42 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.GridView @__ctrl2 = this.@__BuildControlcorrectorsView();
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl2);
            
            #line default
            #line hidden
            
            #line 135 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control26() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            #line 139 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            
            #line default
            #line hidden
            
            #line 139 "CorrectorFullReport.aspx"
            @__ctrl.Name = "userId";
            
            #line default
            #line hidden
            
            #line 139 "CorrectorFullReport.aspx"
            @__ctrl.Type = System.TypeCode.DBNull;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control27() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            #line 140 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            
            #line default
            #line hidden
            
            #line 140 "CorrectorFullReport.aspx"
            @__ctrl.Name = "dateFrom";
            
            #line default
            #line hidden
            
            #line 140 "CorrectorFullReport.aspx"
            @__ctrl.Type = System.TypeCode.DBNull;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control28() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            #line 141 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            
            #line default
            #line hidden
            
            #line 141 "CorrectorFullReport.aspx"
            @__ctrl.Name = "dateTo";
            
            #line default
            #line hidden
            
            #line 141 "CorrectorFullReport.aspx"
            @__ctrl.Type = System.TypeCode.DBNull;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control25(System.Web.UI.WebControls.ParameterCollection @__ctrl) {
            
            #line 138 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.Parameter @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control26();
            
            #line default
            #line hidden
            
            #line 139 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 138 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.Parameter @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control27();
            
            #line default
            #line hidden
            
            #line 140 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__ctrl2);
            
            #line default
            #line hidden
            
            #line 138 "CorrectorFullReport.aspx"
            System.Web.UI.WebControls.Parameter @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control28();
            
            #line default
            #line hidden
            
            #line 141 "CorrectorFullReport.aspx"
            @__ctrl.Add(@__ctrl3);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.SqlDataSource @__BuildControlcorrectorsSource() {
            System.Web.UI.WebControls.SqlDataSource @__ctrl;
            #line 137 "CorrectorFullReport.aspx"
            @__ctrl = new System.Web.UI.WebControls.SqlDataSource();
            
            #line default
            #line hidden
            this.@correctorsSource = @__ctrl;
            
            #line 137 "CorrectorFullReport.aspx"
            @__ctrl.TemplateControl = this;
            
            #line default
            #line hidden
            
            #line 137 "CorrectorFullReport.aspx"
            @__ctrl.ID = "correctorsSource";
            
            #line default
            #line hidden
            
            #line 137 "CorrectorFullReport.aspx"
            @__ctrl.SelectCommand = "EventLog_GetCorrectorsFullReport";
            
            #line default
            #line hidden
            
            #line 137 "CorrectorFullReport.aspx"
            @__ctrl.SelectCommandType = System.Web.UI.WebControls.SqlDataSourceCommandType.StoredProcedure;
            
            #line default
            #line hidden
            
            #line 136 "CorrectorFullReport.aspx"
            this.@__BuildControl__control25(@__ctrl.SelectParameters);
            
            #line default
            #line hidden
            
            #line 137 "CorrectorFullReport.aspx"
            @__ctrl.Selecting += new System.Web.UI.WebControls.SqlDataSourceSelectingEventHandler(this.@DataSelecting);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControldataContent(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 32 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    <table cellspacing=\"0\" cellpadding=\"0\"><tr>\r\n        <td>\r\n            "));
            
            #line default
            #line hidden
            
            #line 33 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Button @__ctrl1 = this.@__BuildControlbtnSave();
            
            #line default
            #line hidden
            
            #line 33 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 33 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </td>\r\n        <td width=\"2\"></td>\r\n        <td>\r\n            "));
            
            #line default
            #line hidden
            
            #line 34 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Button @__ctrl2 = this.@__BuildControlbtnPrintVersion();
            
            #line default
            #line hidden
            
            #line 34 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl2);
            
            #line default
            #line hidden
            
            #line 34 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </td>\r\n    </tr></table>\r\n    <br />\r\n    <br />\r\n    "));
            
            #line default
            #line hidden
            
            #line 38 "CorrectorFullReport.aspx"
            global::ASP.roundedheader_ascx @__ctrl3 = this.@__BuildControlroundedHeader();
            
            #line default
            #line hidden
            
            #line 38 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl3);
            
            #line default
            #line hidden
            
            #line 38 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.Panel @__ctrl4 = this.@__BuildControlPanel1();
            
            #line default
            #line hidden
            
            #line 78 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl4);
            
            #line default
            #line hidden
            
            #line 42 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(" \r\n    "));
            
            #line default
            #line hidden
            
            #line 137 "CorrectorFullReport.aspx"
            global::System.Web.UI.WebControls.SqlDataSource @__ctrl5 = this.@__BuildControlcorrectorsSource();
            
            #line default
            #line hidden
            
            #line 137 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(@__ctrl5);
            
            #line default
            #line hidden
            
            #line 142 "CorrectorFullReport.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n"));
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(global::ASP.correctorfullreport_aspx @__ctrl) {
            
            #line 1 "CorrectorFullReport.aspx"
            @__ctrl.MasterPageFile = "Filtered.master";
            
            #line default
            #line hidden
            
            #line 1 "CorrectorFullReport.aspx"
            @__ctrl.UICulture = "auto";
            
            #line default
            #line hidden
            
            #line 1 "CorrectorFullReport.aspx"
            @__ctrl.Theme = "DefaultTheme";
            
            #line default
            #line hidden
            
            #line 1 "CorrectorFullReport.aspx"
            @__ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Never;
            #line 1 "CorrectorFullReport.aspx"
            @__ctrl.MaintainScrollPositionOnPostBack = true;
            
            #line default
            #line hidden
            
            #line 27 "CorrectorFullReport.aspx"
            this.InitializeCulture();
            
            #line default
            #line hidden
            
            #line 29 "CorrectorFullReport.aspx"
            this.AddContentTemplate("MainContent", new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControldataContent)));
            
            #line 1 "CorrectorFullReport.aspx"
            @__ctrl.Title = System.Convert.ToString(this.GetLocalResourceObject("PAGE_NAME.Title"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(global::ASP.correctorfullreport_aspx.@__stringResource, 0);
            this.@__BuildControlTree(this);
            this.AddWrappedFileDependencies(global::ASP.correctorfullreport_aspx.@__fileDependencies);
            this.Request.ValidateInput();
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override int GetTypeHashCode() {
            return -218939680;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override void ProcessRequest(System.Web.HttpContext context) {
            base.ProcessRequest(context);
        }
    }
}
