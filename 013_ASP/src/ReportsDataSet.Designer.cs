/// <summary>
///Represents a strongly typed in-memory cache of data.
///</summary>
public partial class ReportsDataSet : global::System.Data.DataSet {
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
    public delegate void SessionsRowChangeEventHandler(object sender, SessionsRowChangeEvent e);
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
    public delegate void StagesRowChangeEventHandler(object sender, StagesRowChangeEvent e);
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
    public delegate void EventLogRowChangeEventHandler(object sender, EventLogRowChangeEvent e);
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
    public delegate void ScannersRowChangeEventHandler(object sender, ScannersRowChangeEvent e);
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
    public delegate void TasksRowChangeEventHandler(object sender, TasksRowChangeEvent e);
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
    public delegate void VerificatorGeneralRowChangeEventHandler(object sender, VerificatorGeneralRowChangeEvent e);
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
    public delegate void VerificatorsRowChangeEventHandler(object sender, VerificatorsRowChangeEvent e);
}

#pragma warning restore 1591
