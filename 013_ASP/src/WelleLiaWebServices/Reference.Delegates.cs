using System.ComponentModel;
using System.CodeDom.Compiler;

namespace WelleLiaWebServices
{
    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddDBCacheRecordCompletedEventHandler(object sender, AddDBCacheRecordCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddMessageToQueueCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddNewBatchCompletedEventHandler(object sender, AddNewBatchCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddNewBatchTypeCompletedEventHandler(object sender, AddNewBatchTypeCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddNewDocumentCompletedEventHandler(object sender, AddNewDocumentCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddNewPageCompletedEventHandler(object sender, AddNewPageCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddNewProjectCompletedEventHandler(object sender, AddNewProjectCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddNewTemplateCompletedEventHandler(object sender, AddNewTemplateCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddPredefinedMessageToQueueCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddRoleCompletedEventHandler(object sender, AddRoleCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void AddWorkstationTypeCompletedEventHandler(object sender, AddWorkstationTypeCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CancelTaskCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CheckInTemplateCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CheckOracleServerConnectionCompletedEventHandler(object sender, CheckOracleServerConnectionCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CheckOutTemplateCompletedEventHandler(object sender, CheckOutTemplateCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CheckServerConnectionCompletedEventHandler(object sender, CheckServerConnectionCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CloseBatchCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CloseProjectCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CloseSessionCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CloseTaskCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void ConfigureDatabaseCompletedEventHandler(object sender, ConfigureDatabaseCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void ConfigureOracleDatabaseCompletedEventHandler(object sender, ConfigureOracleDatabaseCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CreateRequestCompletedEventHandler(object sender, CreateRequestCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CreateTaskCompletedEventHandler(object sender, CreateTaskCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void CreateTasksForFreeDocumentsCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DBCacheLookupCompletedEventHandler(object sender, DBCacheLookupCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteBatchCompletedEventHandler(object sender, DeleteBatchCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteBatchTypeCompletedEventHandler(object sender, DeleteBatchTypeCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteDBCacheCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteDBCacheRecordCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteLockedCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteMessageCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteProjectCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteRequestCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteRoleCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteTemplateCompletedEventHandler(object sender, DeleteTemplateCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DeleteWorkstationTypeCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void DestroyTaskCompletedEventHandler(object sender, AsyncCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void FindBatchesCompletedEventHandler(object sender, FindBatchesCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void FindProjectCompletedEventHandler(object sender, FindProjectCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void GetAllowedBatchTypesCompletedEventHandler(object sender, GetAllowedBatchTypesCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.0.30319.36392")]
    public delegate void GetAttachmentNamesCompletedEventHandler(object sender, GetAttachmentNamesCompletedEventArgs e);
}
