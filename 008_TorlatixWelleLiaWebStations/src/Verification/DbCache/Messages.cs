// The DbCache service's message and data types that neither the client nor its older copy holds, generated from
// the contract (WelleLiaWebServiceSoap.cs) and the client's use of them.
namespace Torlatix.WelleLia.WebStations.Verification.DbCache {

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public class InvoiceLookupRequest {
        /// <summary>
        /// With IsWrapped set to false, this member's element is written straight into the SOAP
        /// body with no wrapper around it, so the element name InvoiceLookup and its namespace are
        /// what the service sees. Changing either breaks the match with the service's operation.
        /// </summary>
        [System.ServiceModel.MessageBodyMemberAttribute(Name="InvoiceLookup", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public InvoiceLookupRequestBody Body;

        public InvoiceLookupRequest() {
        }

        /// <summary>
        /// Stores the body as given. The other constructor leaves Body null until a caller sets the
        /// field.
        /// </summary>
        public InvoiceLookupRequest(InvoiceLookupRequestBody Body) {
            this.Body = Body;
        }
    }

    /// <summary>
    /// No Name is given on the contract or its members, so the class name and each field name
    /// become the element names on the wire. Renaming a field renames its element.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class InvoiceLookupRequestBody {
        /// <summary>
        /// The Order values 0 to 6 fix the element sequence: projectId, templateId,
        /// templateVersion, cacheName, searchPairs, editableFieldName, editableFieldCursorPos. A
        /// new member needs its own Order value to keep this sequence stable.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int projectId;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int templateId;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int templateVersion;

        /// <summary>
        /// EmitDefaultValue is left at its default of true, so a null string is still sent as an
        /// element marked nil rather than left out.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string cacheName;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public searchPairs searchPairs;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string editableFieldName;

        /// <summary>
        /// An int that is never set is sent as 0, because default values are emitted here.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public int editableFieldCursorPos;

        public InvoiceLookupRequestBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public class InvoiceLookupResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="InvoiceLookupResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public InvoiceLookupResponseBody Body;

        public InvoiceLookupResponse() {
        }

        public InvoiceLookupResponse(InvoiceLookupResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class InvoiceLookupResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public @return @return;

        public InvoiceLookupResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public class SimpleSelectRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SimpleSelect", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SimpleSelectRequestBody Body;

        public SimpleSelectRequest() {
        }

        public SimpleSelectRequest(SimpleSelectRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class SimpleSelectRequestBody {
        /// <summary>
        /// These are the same first five members, in the same Order, as the invoice lookup body;
        /// maxRowsCount takes Order 5 in place of the editable-field pair.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int projectId;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int templateId;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int templateVersion;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string cacheName;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public searchPairs searchPairs;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public int maxRowsCount;

        public SimpleSelectRequestBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public class SimpleSelectResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SimpleSelectResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SimpleSelectResponseBody Body;

        public SimpleSelectResponse() {
        }

        public SimpleSelectResponse(SimpleSelectResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class SimpleSelectResponseBody {
        /// <summary>
        /// Name="return" keeps the element called return on the wire while the field and its
        /// collection type are called return1 in C#.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(Name="return", Order=0)]
        public return1 return1;

        public SimpleSelectResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public class AddRecordRequest {
        /// <summary>
        /// The element is named AddRecord in the service namespace and, as with the other requests,
        /// has no wrapper around it.
        /// </summary>
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddRecord", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddRecordRequestBody Body;

        public AddRecordRequest() {
        }

        public AddRecordRequest(AddRecordRequestBody Body) {
            this.Body = Body;
        }
    }

    /// <summary>
    /// This contract has no data members, so it carries no values; only the element itself travels.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class UpdateRecordResponseBody {
        public UpdateRecordResponseBody() {
        }
    }

    /// <summary>
    /// This is empty in the same way as the update response body.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class DeleteRecordResponseBody {
        public DeleteRecordResponseBody() {
        }
    }

    /// <summary>
    /// The collection contract writes a columns element with one column child per string.
    /// ObservableCollection raises change events when items are added or removed.
    /// </summary>
    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="columns", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="column")]
    public class columns : System.Collections.ObjectModel.ObservableCollection<string> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="values", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="value")]
    public class values : System.Collections.ObjectModel.ObservableCollection<string> {
    }

    /// <summary>
    /// Each item is written as a SimpleResultRow element inside a return1 element.
    /// </summary>
    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="return1", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="SimpleResultRow")]
    public class return1 : System.Collections.ObjectModel.ObservableCollection<SimpleResultRow> {
    }

    public class InvoiceLookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// The array holds the completed call's outputs, and Result reads only index 0.
        /// </summary>
        private object[] results;

        public InvoiceLookupCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public @return Result {
            get {
                // RaiseExceptionIfNecessary throws InvalidOperationException if the call was
                // cancelled, and TargetInvocationException wrapping Error if the call failed. So
                // Result is only read when the call succeeded.
                this.RaiseExceptionIfNecessary();
                // A null entry casts to null. An entry of another type throws
                // InvalidCastException.
                return ((@return)(this.results[0]));
            }
        }
    }

    public class AddRecordCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddRecordCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public string Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Same pattern as the lookup result, but the single output is read as a string.
                return ((string)(this.results[0]));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="SimpleResultRow", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class SimpleResultRow : object, System.ComponentModel.INotifyPropertyChanged {

        /// <summary>
        /// This is the backing field. Serialization goes through the Fields property, which carries
        /// the DataMember attribute.
        /// </summary>
        private SimpleResultRow.FieldsType FieldsField;

        /// <summary>
        /// IsRequired makes deserialization fail when the Fields element is missing. Because
        /// EmitDefaultValue is also false, serializing a row whose Fields is null throws instead of
        /// leaving the element out.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        public SimpleResultRow.FieldsType Fields {
            get {
                return this.FieldsField;
            }
            set {
                // The check compares references, so assigning the same collection instance raises
                // no event. A different collection with equal contents still raises one.
                if ((object.ReferenceEquals(this.FieldsField, value) != true)) {
                    this.FieldsField = value;
                    this.RaisePropertyChanged("Fields");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            // The handler is copied to a local first, so a subscriber that unsubscribes between
            // the null check and the call cannot cause a NullReferenceException.
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }

        /// <summary>
        /// The wire name keeps the dot: SimpleResultRow.FieldsType, with a SimpleResultField
        /// element for each item.
        /// </summary>
        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="SimpleResultRow.FieldsType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="SimpleResultField")]
        public class FieldsType : System.Collections.ObjectModel.ObservableCollection<SimpleResultField> {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="SimpleResultField", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class SimpleResultField : object, System.ComponentModel.INotifyPropertyChanged {

        private string FieldNameField;

        private string FieldValueField;

        /// <summary>
        /// FieldName has no Order while FieldValue has Order 1. The serializer puts members without
        /// an Order first, so FieldName always comes before FieldValue.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        public string FieldName {
            get {
                return this.FieldNameField;
            }
            set {
                // Strings are also compared by reference here. An equal string held in a different
                // instance replaces the value and raises FieldName again.
                if ((object.ReferenceEquals(this.FieldNameField, value) != true)) {
                    this.FieldNameField = value;
                    this.RaisePropertyChanged("FieldName");
                }
            }
        }

        /// <summary>
        /// Like FieldName, this is required when reading and throws on null when writing.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false, Order=1)]
        public string FieldValue {
            get {
                return this.FieldValueField;
            }
            set {
                if ((object.ReferenceEquals(this.FieldValueField, value) != true)) {
                    this.FieldValueField = value;
                    this.RaisePropertyChanged("FieldValue");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// This is the same event-raising pattern as in SimpleResultRow, with a local copy of the
        /// handler taken before the null check.
        /// </summary>
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
