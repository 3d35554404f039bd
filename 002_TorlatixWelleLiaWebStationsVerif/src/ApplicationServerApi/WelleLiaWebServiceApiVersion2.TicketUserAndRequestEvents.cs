using System.Web.Services.Protocols;

namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
	public partial class WelleLiaWebServiceApiVersion2 : SoapHttpClientProtocol {

		/// <remarks/>
		public event GetTaskDocumentsCompletedEventHandler GetTaskDocumentsCompleted {
			// Add and remove for each event must name the same member; if they differed, removing
			// a handler would not undo the add, and the handler would stay subscribed.
			add => this.ci += value;
			remove => this.ci -= value;
		}

		/// <remarks/>
		public event CloseTaskCompletedEventHandler CloseTaskCompleted {
			add => this.cj += value;
			remove => this.cj -= value;
		}

		/// <remarks/>
		public event CloseTaskExCompletedEventHandler CloseTaskExCompleted {
			add => this.ck += value;
			remove => this.ck -= value;
		}

		/// <remarks/>
		public event CancelTaskCompletedEventHandler CancelTaskCompleted {
			add => this.cl += value;
			remove => this.cl -= value;
		}

		/// <remarks/>
		public event PostponeTaskCompletedEventHandler PostponeTaskCompleted {
			add => this.cm += value;
			remove => this.cm -= value;
		}

		/// <remarks/>
		public event GetPostponedTasksCompletedEventHandler GetPostponedTasksCompleted {
			add => this.cn += value;
			remove => this.cn -= value;
		}

		/// <remarks/>
		public event GetPostponedTasksExt2CompletedEventHandler GetPostponedTasksExt2Completed {
			add => this.co += value;
			remove => this.co -= value;
		}

		/// <remarks/>
		public event SendTaskToExceptionCompletedEventHandler SendTaskToExceptionCompleted {
			add => this.cp += value;
			remove => this.cp -= value;
		}

		/// <remarks/>
		public event SendTaskCompletedEventHandler SendTaskCompleted {
			add => this.cq += value;
			remove => this.cq -= value;
		}

		/// <remarks/>
		public event GetNewTicketCompletedEventHandler GetNewTicketCompleted {
			add => this.cr += value;
			remove => this.cr -= value;
		}

		/// <remarks/>
		public event UpdateTicketCompletedEventHandler UpdateTicketCompleted {
			add => this.cs += value;
			remove => this.cs -= value;
		}

		/// <remarks/>
		public event ReleaseTicketCompletedEventHandler ReleaseTicketCompleted {
			add => this.ct += value;
			remove => this.ct -= value;
		}

		/// <remarks/>
		public event HasRightsForBatchTypeCompletedEventHandler HasRightsForBatchTypeCompleted {
			add => this.cu += value;
			remove => this.cu -= value;
		}

		/// <remarks/>
		public event GetSettingValueCompletedEventHandler GetSettingValueCompleted {
			add => this.cv += value;
			remove => this.cv -= value;
		}

		/// <remarks/>
		public event SetSettingValueCompletedEventHandler SetSettingValueCompleted {
			add => this.cw += value;
			remove => this.cw -= value;
		}

		/// <remarks/>
		public event FindUserCompletedEventHandler FindUserCompleted {
			add => this.cx += value;
			remove => this.cx -= value;
		}

		/// <remarks/>
		public event AddUserIfNotExistCompletedEventHandler AddUserIfNotExistCompleted {
			add => this.cy += value;
			remove => this.cy -= value;
		}

		/// <remarks/>
		public event GetUserCompletedEventHandler GetUserCompleted {
			add => this.cz += value;
			remove => this.cz -= value;
		}

		/// <remarks/>
		public event GetUsersCompletedEventHandler GetUsersCompleted {
			add => this.da += value;
			remove => this.da -= value;
		}

		/// <remarks/>
		public event GetAvailableUsersCompletedEventHandler GetAvailableUsersCompleted {
			add => this.db += value;
			remove => this.db -= value;
		}

		/// <remarks/>
		public event CreateRequestCompletedEventHandler CreateRequestCompleted {
			add => this.dc += value;
			remove => this.dc -= value;
		}

		/// <remarks/>
		public event DeleteRequestCompletedEventHandler DeleteRequestCompleted {
			add => this.dd += value;
			remove => this.dd -= value;
		}

		/// <remarks/>
		public event GetRequestStatusCompletedEventHandler GetRequestStatusCompleted {
			add => this.de += value;
			remove => this.de -= value;
		}

		/// <remarks/>
		public event SetRequestStatusCompletedEventHandler SetRequestStatusCompleted {
			add => this.df += value;
			remove => this.df -= value;
		}

		/// <remarks/>
		public event GetRequestsCompletedEventHandler GetRequestsCompleted {
			add => this.dg += value;
			remove => this.dg -= value;
		}

		/// <remarks/>
		public event GetAvailableQueuesCompletedEventHandler GetAvailableQueuesCompleted {
			add => this.dh += value;
			remove => this.dh -= value;
		}

		/// <remarks/>
		public event AddNewBatchExtCompletedEventHandler AddNewBatchExtCompleted {
			add => this.di += value;
			remove => this.di -= value;
		}
	}
}
