namespace Torlatix.WelleLia.WebStations.Verification.DbCache {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia", ConfigurationName="DbCache.WelleLiaWebServiceSoap")]
    public interface WelleLiaWebServiceSoap {
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#InvoiceLookup", ReplyAction="*")]
        System.IAsyncResult BeginInvoiceLookup(InvoiceLookupRequest request, System.AsyncCallback callback, object asyncState);
        
        InvoiceLookupResponse EndInvoiceLookup(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SimpleSelect", ReplyAction="*")]
        System.IAsyncResult BeginSimpleSelect(SimpleSelectRequest request, System.AsyncCallback callback, object asyncState);
        
        SimpleSelectResponse EndSimpleSelect(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddRecord", ReplyAction="*")]
        System.IAsyncResult BeginAddRecord(AddRecordRequest request, System.AsyncCallback callback, object asyncState);
        
        AddRecordResponse EndAddRecord(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#UpdateRecord", ReplyAction="*")]
        System.IAsyncResult BeginUpdateRecord(UpdateRecordRequest request, System.AsyncCallback callback, object asyncState);
        
        UpdateRecordResponse EndUpdateRecord(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#DeleteRecord", ReplyAction="*")]
        System.IAsyncResult BeginDeleteRecord(DeleteRecordRequest request, System.AsyncCallback callback, object asyncState);
        
        DeleteRecordResponse EndDeleteRecord(System.IAsyncResult result);
    }
}
