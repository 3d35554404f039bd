/*
 * Opens the current task for a front-office station by chaining asynchronous web-service calls,
 * each started from the previous call's completion handler. The chain opens a session, stores its
 * id as a user setting, opens the task, and appends the batch to the "FrontOfficeBatchStages"
 * setting. It then requests a ticket, raises TaskOpened and passes ids along through
 * App.GeneralInformation. Every call runs inside its own OperationContextScope and calls
 * setCredentials first, so the cookie or Authorization header applies to that one request. Any
 * failure is logged and shows an error window, which closes the session and sends the browser to
 * the batch list page when dismissed.
 */
using System;
using System.Net;
using System.Text;
using System.Windows.Controls;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Windows;
using System.ComponentModel;
using System.Windows.Browser;

using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public class ApplicationServerWrapper
	{
		/// <summary>
		/// Raised after the ticket id is stored in App.GeneralInformation.TicketId; on failure it
		/// is not raised and the error window is shown.
		/// </summary>
		public event EventHandler TaskOpened;
		/// <summary>
		/// Role and station codes passed to OpenSessionExAsync; FrontOfficeTicketType goes to
		/// GetNewTicketAsync.
		/// </summary>
		public const int FrontOfficeRoleType				= 13;
		public const int FrontOfficeStationType				= 11;
		public const int FrontOfficeTicketType				= 11;
		
		/// <summary>
		/// One client serves the whole chain, so handlers attached to its Completed events stay
		/// attached for as long as this wrapper lives.
		/// </summary>
		private WelleLiaWebServiceSoapClient _proxy;

		public ApplicationServerWrapper()
		{
			// Only the binding configuration follows ApplicationServerUri's scheme; the endpoint
			// address is then taken from WebServiceUri.
			if( App.GeneralInformation.ApplicationServerUri.Scheme == Uri.UriSchemeHttps )
			{
				_proxy = new WelleLiaWebServiceSoapClient( "WelleLiaHttpsEndpoint" );
			}
			else
			{
				_proxy = new WelleLiaWebServiceSoapClient( "WelleLiaHttpEndpoint" );
			}
			_proxy.Endpoint.Address = new EndpointAddress( App.GeneralInformation.WebServiceUri.AbsoluteUri );
		}

		/// <summary>
		/// Attaches credentials to the next request: the ticket cookie when client HTTP is in use
		/// and the cookie has a value, otherwise Basic authorization when a password is set,
		/// otherwise nothing.
		/// </summary>
		private void setCredentials()
		{
			string ticket = App.GeneralInformation.UseClientHttp ? App.GetCookieValue( App.TicketCookieName, "" ) : "";
			if( !string.IsNullOrEmpty( ticket ) )
			{
				_proxy.CookieContainer = new CookieContainer();
				// The cookie URI is built from scheme and host only, so the path of WebServiceUri
				// plays no part in it.
				_proxy.CookieContainer.SetCookies( new Uri( App.GeneralInformation.WebServiceUri.Scheme + Uri.SchemeDelimiter + App.GeneralInformation.WebServiceUri.Host ), App.TicketCookieName + "=" + ticket );
			}
			else if( App.GeneralInformation.UserPassword.Length > 0 )
			{
				try
				{
					// The header value is SoapBasicCredentials followed by the Base64 of the UTF-8
					// bytes of login, separator and password.
					byte[] loginPasswordBytes	= Encoding.UTF8.GetBytes( App.GeneralInformation.UserDomainAndLogin + NonLocalizedStrings.SoapLoginPasswordSeparator + App.GeneralInformation.UserPassword );
					string base64login			= Convert.ToBase64String( loginPasswordBytes );

					HttpRequestMessageProperty httpRequestProperty = new HttpRequestMessageProperty();
					// OperationContext.Current exists only inside an OperationContextScope, which
					// is why every caller wraps this call and the async call in one.
					OperationContext.Current.OutgoingMessageProperties.Add( HttpRequestMessageProperty.Name, httpRequestProperty );
					httpRequestProperty.Headers[System.Net.HttpRequestHeader.Authorization] = NonLocalizedStrings.SoapBasicCredentials + base64login;
				}
				catch( Exception e )
				{
					// The error is only logged, and the request then goes out without an
					// Authorization header.
					ApplicationLogger.WriteExceptionToLog( e );
				}
			}
		}

		/// <summary>
		/// Returns at once; the outcome arrives later through TaskOpened or the error window.
		/// </summary>
		public void GetTask()
		{
			openNewSession();
		}

		private void openNewSession()
		{
			using( new OperationContextScope( _proxy.InnerChannel ) )
			{
				setCredentials();
				_proxy.OpenSessionExCompleted += new EventHandler<OpenSessionExCompletedEventArgs>( sessionOpened );
				_proxy.OpenSessionExAsync( FrontOfficeRoleType, FrontOfficeStationType );
			}
		}

		private void isSessionExists( object sender, IsSessionExistsCompletedEventArgs e )
		{
			if( e.Error != null || !e.Result )
			{
				ApplicationLogger.WriteExceptionToLog( e.Error ?? new InvalidOperationException( "Session " + App.GeneralInformation.SessionId + " does not exist." ) );
				openNewSession();
				return;
			}

			sessionOpenedSuccessfully( App.GeneralInformation.SessionId );
		}

		/// <summary>
		/// Completion of OpenSessionEx; an error ends the chain before any session id is stored.
		/// </summary>
		private void sessionOpened( object sender, OpenSessionExCompletedEventArgs e )
		{
			if( e.Error != null )
			{
				ApplicationLogger.WriteExceptionToLog( e.Error );
				showTaskOpenErrorWindow( false );
				return;
			}

			sessionOpenedSuccessfully( e.Result );
		}

		private void sessionOpenedSuccessfully( int sessionId )
		{
			// A session id of zero or less is treated as invalid here, matching
			// closeCurrentSession, which treats it as "no session".
			Assertions.OperationValid( sessionId > 0 );
			App.GeneralInformation.SessionId = sessionId;

			using( new OperationContextScope( _proxy.InnerChannel ) ) {

				setCredentials();
				ApplicationLogger.WriteMessageToLog( "SetSettingValue method. SessionId = " + App.GeneralInformation.SessionId );
				_proxy.SetSettingValueCompleted += new EventHandler<AsyncCompletedEventArgs>( sessionStored );
				// Stores the new session id as the user's "VerificationLastOpenedSessionID"
				// setting before the task is opened.
				_proxy.SetSettingValueAsync( App.GeneralInformation.UserId, App.GeneralInformation.ProjectId, 0, "VerificationLastOpenedSessionID", sessionId.ToString() );
			}
		}

		private void sessionStored( object sender, AsyncCompletedEventArgs e )
		{
			// Removed here because batchStagesObtained later calls SetSettingValueAsync again, and
			// without this the second completion would also rerun this handler and open the task
			// twice.
			_proxy.SetSettingValueCompleted -= new EventHandler<AsyncCompletedEventArgs>( sessionStored );

			using( new OperationContextScope( _proxy.InnerChannel ) )
			{
				setCredentials();
				ApplicationLogger.WriteMessageToLog( "OpenTask method. SessionId = " + App.GeneralInformation.SessionId + ". TaskId = " + App.GeneralInformation.TaskId + "." );
				_proxy.OpenTaskCompleted += new EventHandler<OpenTaskCompletedEventArgs>( taskOpened );
				_proxy.OpenTaskAsync( App.GeneralInformation.SessionId, App.GeneralInformation.TaskId );
			}
		}

		private void showTaskOpenErrorWindow( bool isLicenseError )
		{
			App.ControlTreeRoot.CreateRootGrid();
			closeCurrentSession();
			// For a license error the message is CannotOpenBatch followed by CannotGetTicket;
			// otherwise it is CannotOpenBatch alone.
			UnexpectedErrorChildWindow frm = new UnexpectedErrorChildWindow( StrRes.WebVerificationStation, isLicenseError ? StrRes.CannotOpenBatch + StrRes.CannotGetTicket : StrRes.CannotOpenBatch );
			frm.Closed += new EventHandler( errorWindowClosed );
			frm.Show();
		}

		private void closeCurrentSession()
		{
			// Nothing was opened, so no CloseSession call is made and AppClosing stays unchanged.
			if( App.GeneralInformation.SessionId <= 0 )
			{
				ApplicationLogger.WriteMessageToLog( "SessionId = 0" );
				return;
			}

			App.AppClosing = true;

			using( new OperationContextScope( _proxy.InnerChannel ) )
			{
				setCredentials();
				_proxy.CloseSessionCompleted += new EventHandler<AsyncCompletedEventArgs>( currentSessionClosed );
				_proxy.CloseSessionAsync( App.GeneralInformation.SessionId );
			}
		}

		private void currentSessionClosed( object sender, AsyncCompletedEventArgs e )
		{
			if( e.Error != null )
			{
				ApplicationLogger.WriteExceptionToLog( e.Error );
			}
			else
			{
				ApplicationLogger.WriteMessageToLog( "Session closed successfully. SessionId = " + App.GeneralInformation.SessionId );
				// The id is reset only after a successful close; on error it keeps its value.
				App.GeneralInformation.SessionId = 0;
			}
		}

		private void errorWindowClosed( object sender, EventArgs e )
		{
			navigateToBatchList();
		}

		private void navigateToBatchList()
		{
			// Leaves the current page, which ends this chain and the application on it.
			HtmlPage.Window.Navigate( new Uri( App.GetPageUrl( NonLocalizedStrings.GetTaskPage ) ) );
		}

		private void taskOpened( object sender, OpenTaskCompletedEventArgs e )
		{
			if( e.Error != null || !e.Result )
			{
				ApplicationLogger.WriteExceptionToLog( e.Error ?? new InvalidOperationException( "OpenTask method result is false" ) );
				showTaskOpenErrorWindow( false );
				return;
			}

			using( new OperationContextScope( _proxy.InnerChannel ) )
			{
				setCredentials();
				_proxy.GetSettingValueCompleted += new EventHandler<GetSettingValueCompletedEventArgs>( batchStagesObtained );
				_proxy.GetSettingValueAsync( App.GeneralInformation.UserId, App.GeneralInformation.ProjectId, 0, "FrontOfficeBatchStages" );
			}
		}

		private void batchStagesObtained( object sender, GetSettingValueCompletedEventArgs e )
		{
			if( e.Error != null )
			{
				ApplicationLogger.WriteExceptionToLog( e.Error );
				showTaskOpenErrorWindow( false );
				return;
			}

			// The batch is appended as "<BatchId>;1"; for example, stored "5;1" and batch 7 give
			// "5;1;7;1", and an empty setting gives "7;1".
			string newStagesList = App.GeneralInformation.BatchId + ";1";
			if( !string.IsNullOrEmpty( e.Result ) )
			{
				newStagesList = e.Result + ";" + newStagesList;
			}

			using( new OperationContextScope( _proxy.InnerChannel ) )
			{
				setCredentials();
				_proxy.SetSettingValueCompleted += new EventHandler<AsyncCompletedEventArgs>( batchStagesUpdated );
				_proxy.SetSettingValueAsync( App.GeneralInformation.UserId, App.GeneralInformation.ProjectId, 0, "FrontOfficeBatchStages", newStagesList );
			}
		}

		private void batchStagesUpdated( object sender, AsyncCompletedEventArgs e )
		{
			if( e.Error != null )
			{
				ApplicationLogger.WriteExceptionToLog( e.Error );
				showTaskOpenErrorWindow( false );
				return;
			}

			using( new OperationContextScope( _proxy.InnerChannel ) )
			{
				setCredentials();
				_proxy.GetNewTicketCompleted += new EventHandler<GetNewTicketCompletedEventArgs>( ticketObtained );
				_proxy.GetNewTicketAsync( App.GeneralInformation.SessionId, FrontOfficeTicketType );
			}
		}

		private void ticketObtained( object sender, GetNewTicketCompletedEventArgs e )
		{
			if( e.Error != null || !e.Result ) {

				ApplicationLogger.WriteExceptionToLog( e.Error ?? new InvalidOperationException( "GetNewTicket method result is false" ) );
				// Passing true adds CannotGetTicket to the message, since only this step reports a
				// failure to get a ticket.
				showTaskOpenErrorWindow( true );
				return;
			}

			// A successful result without ticket information is treated as an invalid operation.
			Assertions.OperationValid( e.ticketInfo != null );

			App.GeneralInformation.TicketId = e.ticketInfo.TicketId;

			if( TaskOpened != null )
			{
				TaskOpened( this, EventArgs.Empty );
			}
		}

	}
}
