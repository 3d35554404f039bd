/*
 * Declares the completion events of the proxy's asynchronous operations for tasks, tickets,
 * settings, users, requests, queues and batches. This part of the partial class names
 * SoapHttpClientProtocol as the base, which supplies Invoke and InvokeAsync to every part,
 * including the synchronous calls. Each event has explicit add and remove accessors that combine
 * the handler into, or remove it from, a delegate field of the class. Adding the same handler
 * twice makes it run twice for each completion, and removing a handler that was never added leaves
 * the field unchanged.
 */
using System.Web.Services.Protocols;

namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
	public partial class WelleLiaWebServiceApiVersion2 : SoapHttpClientProtocol {

		/// <remarks/>
		public event GetTaskDocumentsCompletedEventHandler GetTaskDocumentsCompleted {
			// Add and remove for each event must name the same member; if they differed, removing
			// a handler would not undo the add, and the handler would stay subscribed.
			add => this.getTaskDocumentsCompleted += value;
			// Delegate removal takes out only the last matching occurrence, so a handler added
			// twice must be removed twice before it stops being called.
			remove => this.getTaskDocumentsCompleted -= value;
		}

		/// <remarks/>
		public event CloseTaskCompletedEventHandler CloseTaskCompleted {
			add => this.closeTaskCompleted += value;
			remove => this.closeTaskCompleted -= value;
		}

		/// <remarks/>
		public event CloseTaskExCompletedEventHandler CloseTaskExCompleted {
			add => this.closeTaskExCompleted += value;
			remove => this.closeTaskExCompleted -= value;
		}

		/// <remarks/>
		public event CancelTaskCompletedEventHandler CancelTaskCompleted {
			add => this.cancelTaskCompleted += value;
			remove => this.cancelTaskCompleted -= value;
		}

		/// <remarks/>
		public event PostponeTaskCompletedEventHandler PostponeTaskCompleted {
			add => this.postponeTaskCompleted += value;
			remove => this.postponeTaskCompleted -= value;
		}

		/// <remarks/>
		public event GetPostponedTasksCompletedEventHandler GetPostponedTasksCompleted {
			// The postponed-task events keep their handlers in separate fields, so a handler on
			// GetPostponedTasksCompleted is not called for the Ext2 operation, and the reverse
			// also holds.
			add => this.getPostponedTasksCompleted += value;
			remove => this.getPostponedTasksCompleted -= value;
		}

		/// <remarks/>
		public event GetPostponedTasksExt2CompletedEventHandler GetPostponedTasksExt2Completed {
			add => this.getPostponedTasksExt2Completed += value;
			remove => this.getPostponedTasksExt2Completed -= value;
		}

		/// <remarks/>
		public event SendTaskToExceptionCompletedEventHandler SendTaskToExceptionCompleted {
			add => this.sendTaskToExceptionCompleted += value;
			remove => this.sendTaskToExceptionCompleted -= value;
		}

		/// <remarks/>
		public event SendTaskCompletedEventHandler SendTaskCompleted {
			add => this.sendTaskCompleted += value;
			remove => this.sendTaskCompleted -= value;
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
			add => this.hasRightsForBatchTypeCompleted += value;
			remove => this.hasRightsForBatchTypeCompleted -= value;
		}

		/// <remarks/>
		public event GetSettingValueCompletedEventHandler GetSettingValueCompleted {
			// The synchronous GetSettingValue and SetSettingValue return directly and raise
			// neither of these settings events, so handlers added here see nothing from those
			// calls.
			add => this.getSettingValueCompleted += value;
			remove => this.getSettingValueCompleted -= value;
		}

		/// <remarks/>
		public event SetSettingValueCompletedEventHandler SetSettingValueCompleted {
			add => this.setSettingValueCompleted += value;
			remove => this.setSettingValueCompleted -= value;
		}

		/// <remarks/>
		public event FindUserCompletedEventHandler FindUserCompleted {
			add => this.findUserCompleted += value;
			remove => this.findUserCompleted -= value;
		}

		/// <remarks/>
		public event AddUserIfNotExistCompletedEventHandler AddUserIfNotExistCompleted {
			add => this.addUserIfNotExistCompleted += value;
			remove => this.addUserIfNotExistCompleted -= value;
		}

		/// <remarks/>
		public event GetUserCompletedEventHandler GetUserCompleted {
			add => this.getUserCompleted += value;
			remove => this.getUserCompleted -= value;
		}

		/// <remarks/>
		public event GetUsersCompletedEventHandler GetUsersCompleted {
			add => this.getUsersCompleted += value;
			remove => this.getUsersCompleted -= value;
		}

		/// <remarks/>
		public event GetAvailableUsersCompletedEventHandler GetAvailableUsersCompleted {
			add => this.getAvailableUsersCompleted += value;
			remove => this.getAvailableUsersCompleted -= value;
		}

		/// <remarks/>
		public event CreateRequestCompletedEventHandler CreateRequestCompleted {
			// The synchronous CreateRequest, DeleteRequest and GetRequestStatus do not touch these
			// request events either; their results reach only the caller of each method.
			add => this.createRequestCompleted += value;
			remove => this.createRequestCompleted -= value;
		}

		/// <remarks/>
		public event DeleteRequestCompletedEventHandler DeleteRequestCompleted {
			add => this.deleteRequestCompleted += value;
			remove => this.deleteRequestCompleted -= value;
		}

		/// <remarks/>
		public event GetRequestStatusCompletedEventHandler GetRequestStatusCompleted {
			add => this.getRequestStatusCompleted += value;
			remove => this.getRequestStatusCompleted -= value;
		}

		/// <remarks/>
		public event SetRequestStatusCompletedEventHandler SetRequestStatusCompleted {
			add => this.setRequestStatusCompleted += value;
			remove => this.setRequestStatusCompleted -= value;
		}

		/// <remarks/>
		public event GetRequestsCompletedEventHandler GetRequestsCompleted {
			add => this.getRequestsCompleted += value;
			remove => this.getRequestsCompleted -= value;
		}

		/// <remarks/>
		public event GetAvailableQueuesCompletedEventHandler GetAvailableQueuesCompleted {
			add => this.getAvailableQueuesCompleted += value;
			remove => this.getAvailableQueuesCompleted -= value;
		}

		/// <remarks/>
		public event AddNewBatchExtCompletedEventHandler AddNewBatchExtCompleted {
			// As with every event in this class, the handler is held by the proxy, so a subscriber
			// stays reachable for as long as the proxy lives unless it is removed.
			add => this.addNewBatchExtCompleted += value;
			remove => this.addNewBatchExtCompleted -= value;
		}
	}
}
