namespace Torlatix.WelleLia.WebStations.Verification.DbCache {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia", ConfigurationName="DbCache.WelleLiaWebServiceSoap")]
    public interface WelleLiaWebServiceSoap {
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#InvoiceLookup", ReplyAction="*")]
        System.IAsyncResult BeginInvoiceLookup(Torlatix.WelleLia.WebStations.Verification.DbCache.InvoiceLookupRequest request, System.AsyncCallback callback, object asyncState);
        
        Torlatix.WelleLia.WebStations.Verification.DbCache.InvoiceLookupResponse EndInvoiceLookup(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SimpleSelect", ReplyAction="*")]
        System.IAsyncResult BeginSimpleSelect(Torlatix.WelleLia.WebStations.Verification.DbCache.SimpleSelectRequest request, System.AsyncCallback callback, object asyncState);
        
        Torlatix.WelleLia.WebStations.Verification.DbCache.SimpleSelectResponse EndSimpleSelect(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddRecord", ReplyAction="*")]
        System.IAsyncResult BeginAddRecord(Torlatix.WelleLia.WebStations.Verification.DbCache.AddRecordRequest request, System.AsyncCallback callback, object asyncState);
        
        Torlatix.WelleLia.WebStations.Verification.DbCache.AddRecordResponse EndAddRecord(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#UpdateRecord", ReplyAction="*")]
        System.IAsyncResult BeginUpdateRecord(Torlatix.WelleLia.WebStations.Verification.DbCache.UpdateRecordRequest request, System.AsyncCallback callback, object asyncState);
        
        Torlatix.WelleLia.WebStations.Verification.DbCache.UpdateRecordResponse EndUpdateRecord(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#DeleteRecord", ReplyAction="*")]
        System.IAsyncResult BeginDeleteRecord(Torlatix.WelleLia.WebStations.Verification.DbCache.DeleteRecordRequest request, System.AsyncCallback callback, object asyncState);
        
        Torlatix.WelleLia.WebStations.Verification.DbCache.DeleteRecordResponse EndDeleteRecord(System.IAsyncResult result);
    }
}
