using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Verification.DbCache
{
	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
	[System.Runtime.Serialization.CollectionDataContractAttribute(Name="searchPairs", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="SearchPair")]
	public class searchPairs : System.Collections.ObjectModel.ObservableCollection<Torlatix.WelleLia.WebStations.Verification.DbCache.SearchPair> {
	}

	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
	[System.Runtime.Serialization.DataContractAttribute(Name="SearchPair", Namespace="urn:http://www.torlatix.com/WelleLia")]
	public class SearchPair : object, System.ComponentModel.INotifyPropertyChanged {
		
		private string FieldNameField;
		
		private string FieldValueField;

		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
		public string FieldName {
			get {
				return this.FieldNameField;
			}
			set {
				if ((object.ReferenceEquals(this.FieldNameField, value) != true)) {
					this.FieldNameField = value;
					this.RaisePropertyChanged("FieldName");
				}
			}
		}

		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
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

		protected void RaisePropertyChanged(string propertyName) {
			System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
			if ((propertyChanged != null)) {
				propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
			}
		}
	}

	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
	[System.Runtime.Serialization.CollectionDataContractAttribute(Name="return", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="SearchResultRow")]
	public class @return : System.Collections.ObjectModel.ObservableCollection<Torlatix.WelleLia.WebStations.Verification.DbCache.SearchResultRow> {
	}

	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
	[System.Runtime.Serialization.DataContractAttribute(Name="SearchResultRow", Namespace="urn:http://www.torlatix.com/WelleLia")]
	public class SearchResultRow : object, System.ComponentModel.INotifyPropertyChanged {
		
		private Torlatix.WelleLia.WebStations.Verification.DbCache.SearchResultRow.ResultFieldsType ResultFieldsField;

		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
		public Torlatix.WelleLia.WebStations.Verification.DbCache.SearchResultRow.ResultFieldsType ResultFields {
			get {
				return this.ResultFieldsField;
			}
			set {
				if ((object.ReferenceEquals(this.ResultFieldsField, value) != true)) {
					this.ResultFieldsField = value;
					this.RaisePropertyChanged("ResultFields");
				}
			}
		}

		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

		protected void RaisePropertyChanged(string propertyName) {
			System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
			if ((propertyChanged != null)) {
				propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
			}
		}

		[System.Diagnostics.DebuggerStepThroughAttribute()]
		[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
		[System.Runtime.Serialization.CollectionDataContractAttribute(Name="SearchResultRow.ResultFieldsType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="SearchResultField")]
		public class ResultFieldsType : System.Collections.ObjectModel.ObservableCollection<Torlatix.WelleLia.WebStations.Verification.DbCache.SearchResultField> {
		}
	}

	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
	[System.Runtime.Serialization.DataContractAttribute(Name="SearchResultField", Namespace="urn:http://www.torlatix.com/WelleLia")]
	public class SearchResultField : object, System.ComponentModel.INotifyPropertyChanged {
		
		private string FieldNameField;
		
		private string FieldValueField;
		
		private string SymbolHitsField;

		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
		public string FieldName {
			get {
				return this.FieldNameField;
			}
			set {
				if ((object.ReferenceEquals(this.FieldNameField, value) != true)) {
					this.FieldNameField = value;
					this.RaisePropertyChanged("FieldName");
				}
			}
		}

		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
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

		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
		public string SymbolHits {
			get {
				return this.SymbolHitsField;
			}
			set {
				if ((object.ReferenceEquals(this.SymbolHitsField, value) != true)) {
					this.SymbolHitsField = value;
					this.RaisePropertyChanged("SymbolHits");
				}
			}
		}

		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

		protected void RaisePropertyChanged(string propertyName) {
			System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
			if ((propertyChanged != null)) {
				propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
			}
		}
	}
}
