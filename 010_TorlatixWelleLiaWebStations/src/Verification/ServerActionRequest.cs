/*
 * Sends one named server action and its argument as an asynchronous POST, then reports the
 * response body or an error through RequestCompleted. DoAction opens the request stream.
 * fillRequestBodyAndSendRequest writes the formatted body and requests the response, and
 * responseReceived reads the reply. Every outcome goes through raiseRequestCompleted, which raises
 * the event on the UI dispatcher. Each instance can start only one request.
 */
using System;
using System.IO;
using System.Net;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class ServerActionRequest {
		private ServerActionType _serverAction;
		private string _actionArgument;
		/// <summary>
		/// DoAction clears this flag, so a second DoAction on the same instance fails the
		/// assertion.
		/// </summary>
		private bool _canStartRequest = true;

		public ServerActionRequest (ServerActionType serverAction, string actionArgument)
		{
			this._serverAction = serverAction;
			Assertions.ArgumentNotNull((actionArgument != null));
			this._actionArgument = actionArgument;
		}

		public event EventHandler <ServerActionRequestCompletedEventArgs> RequestCompleted;

		public void DoAction ()
		{
			Assertions.OperationValid(this._canStartRequest);
			this._canStartRequest = false;
			var serverUrl = new System.Uri(Torlatix.WelleLia.WebStations.Verification.App.XapFullPath + RequestStrings.ServerActionPage);
			WebRequest request = WebRequest.Create(serverUrl);
			request.Method = RequestStrings.PostMethod;
			request.ContentType = RequestStrings.DefaultContentType;
			// With client HTTP enabled, the page's cookies are copied into the request's
			// container. They are scoped to the server URL's scheme and host only, without port or
			// path.
			if ((Torlatix.WelleLia.WebStations.Verification.App.GeneralInformation.UseClientHttp != false)) {
				System.Net.HttpWebRequest httpWebRequest = ((System.Net.HttpWebRequest)(request));
				// The browser cookie string holds name=value pairs separated by semicolons, and
				// each pair is set separately.
				string[] cookies = HtmlPage.Document.Cookies.Split(new char[] { ';' }, System.StringSplitOptions.RemoveEmptyEntries);
				httpWebRequest.CookieContainer = new CookieContainer();
				var serverUri = new System.Uri((serverUrl.Scheme + (System.Uri.SchemeDelimiter + serverUrl.Host)));
				foreach (string strCookie in cookies) {
					httpWebRequest.CookieContainer.SetCookies(serverUri, strCookie);
				}
			}
			request.BeginGetRequestStream(fillRequestBodyAndSendRequest, request);
		}

		private void fillRequestBodyAndSendRequest (System.IAsyncResult result)
		{
			var request = ((WebRequest)(result.AsyncState));
			// A failure to get the request stream or to write the body raises RequestCompleted with
			// the error, as a failure to send does.
			try {
				using (var stream = request.EndGetRequestStream(result)) {
					using (var writer = new StreamWriter(stream)) {
						// The body is ServerActionRequestFormat filled with the action enum's name
						// and the argument.
						writer.Write(string.Format(RequestStrings.ServerActionRequestFormat, ((ServerActionType)(_serverAction)).ToString(), _actionArgument));
					}
				}
				request.BeginGetResponse(responseReceived, request);
			}
			catch (System.Exception e) {
				raiseRequestCompleted(null, e);
			}
		}

		private void raiseRequestCompleted (string result, System.Exception error)
		{
			// Raises the event through the dispatcher because these callbacks may arrive off the
			// UI thread. The handler is read inside the delegate, so subscribers present when it
			// runs are the ones called.
			App.Dispatcher.BeginInvoke(delegate () {
				var handler = RequestCompleted;
				if ((handler != null)) {
					handler(this, new ServerActionRequestCompletedEventArgs(result, error));
				}
			});
		}

		private void responseReceived (System.IAsyncResult result)
		{
			try {
				var request = ((WebRequest)(result.AsyncState));
				string responseBody = null;
				using (var response = request.EndGetResponse(result)) {
					using (var stream = response.GetResponseStream()) {
						using (var reader = new StreamReader(stream)) {
							responseBody = reader.ReadToEnd();
						}
					}
				}
				raiseRequestCompleted(responseBody, null);
			}
			catch (System.Exception e) {
				// An error whose message contains the HttpWebRequest_InvalidEmptyHeader key is
				// reported as success with an empty body, not as an error.
				if ((((e.Message != null) && (e.Message.IndexOf("HttpWebRequest_InvalidEmptyHeader") != -1)) != false)) {
					raiseRequestCompleted(string.Empty, null);
				}
				 else {
					raiseRequestCompleted(null, e);
				}
			}
		}
	}
}
