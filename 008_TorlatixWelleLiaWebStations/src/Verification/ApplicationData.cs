using System;
using System.Windows;
using Torlatix.WelleLia.WebStations.TaskView;
using System.Windows.Media;
using System.Windows.Threading;
using System.Threading;
using System.Collections.Generic;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class App : Application
	{
		public const string ScriptableObjectName = "VerificationSilverlightApplication";
		/// <summary>
		/// The ticket cookie name is fixed.
		/// </summary>
		public static readonly string TicketCookieName = "WelleLiaTmpPrn";

		// In minutes
		public const int TicketUpdatePeriodInMinutes = 10;

		// Local data structures
		private string _userToken;
		private PageImageCollection _pageImages;
		private UserSettings _currentUserSettings;
		private PredefinedFormats _customFormats;
		private OpenDocumentMode _initialFocusMode;
		private GeneralInformation _generalInformation;
		/// <summary>
		/// Starts at construction time, so idleness counts from when the application loads until
		/// the first user action.
		/// </summary>
		private DateTime _lastUserActivity = DateTime.Now;

		// Visual data structures
		private WaitingWindow _waitingWindow;
		private VisualRootHelper _visualRootHelper = new VisualRootHelper();

		// Work data structures
		private ProjectBatchTypes _batchTypes = new ProjectBatchTypes();
		private List<DocumentControl> _documentControls = new List<DocumentControl>();
		private List<DocumentControl> _deletedDocuments = new List<DocumentControl>();
		/// <summary>
		/// Starts as true, so leaving the page asks for confirmation until a navigation or error
		/// path turns it off.
		/// </summary>
		private bool _shouldConfirmCloseBrowser = true;
		private List<int> initialFocusFieldIDs = new List<int>();

		// Ticket updating
		private Timer _updateTicketTimer;

		// Last verified document
		private int _lastDocumentId = 0;
		public ThumbnailPage _lastThumbnailPage = null;

		// Recented comments
		private RecentComments _recentComments;

		/// <summary>
		/// Whether the application is being closed.
		/// </summary>
		public static bool AppClosing { get; set; }

		/// <summary>
		/// Token of the current user.
		/// </summary>
		public static string UserToken
		{
			get
			{
				return currentApplication._userToken;
			}
		}

		/// <summary>
		/// Builds the full address of the page, adding the user token when it is known.
		/// </summary>
		/// <param name="pageName">Name of the page, optionally with query parameters.</param>
		/// <returns>Full address of the page.</returns>
		public static string GetPageUrl(string pageName)
		{
			// Appends the token as a hash parameter, joined with "&" when the page name already
			// has a query. Example: "Docs.aspx?a=1" becomes "Docs.aspx?a=1&hash=T".
			string pageUrl = XapFullPath + pageName;
			if (!string.IsNullOrEmpty(UserToken))
			{
				if (pageName.IndexOf("?") >= 0)
				{
					pageUrl += "&hash=" + UserToken;
				}
				else
				{
					pageUrl += "?hash=" + UserToken;
				}
			}
			return pageUrl;
		}

		/// <summary>
		/// Address of the folder the application package was loaded from.
		/// </summary>
		public static string XapFullPath
		{
			get
			{
				string sourceUri = Current.Host.Source.AbsoluteUri;
				int lastSlashIndex = sourceUri.LastIndexOf('/');
				Assertions.OperationValid(lastSlashIndex > 0);
				return sourceUri.Substring(0, lastSlashIndex + 1);
			}
		}

		public static PageImageCollection PageImages
		{
			get
			{
				return currentApplication._pageImages;
			}
		}

		public static UserSettings CurrentUserSettings
		{
			get
			{
				return currentApplication._currentUserSettings;
			}
		}

		public static VisualRootHelper ControlTreeRoot
		{
			get
			{
				return currentApplication._visualRootHelper;
			}
		}

		public static DocumentEditorPage DocumentEditor
		{
			get
			{
				// Null when the current page is not the document editor.
				return currentApplication._visualRootHelper.CurrentPage as DocumentEditorPage;
			}
		}

		/// <summary>
		/// Gets the dispatcher that allows to execute code in the UI thread.
		/// </summary>
		public static Dispatcher Dispatcher
		{
			get
			{
				return Deployment.Current.Dispatcher;
			}
		}

		/// <summary>
		/// Custom named formats of values and ranges.
		/// </summary>
		public static PredefinedFormats CustomFormats
		{
			get
			{
				return currentApplication._customFormats;
			}
		}

		/// <summary>
		/// Preferable focus mode for editing new documents.
		/// </summary>
		public static OpenDocumentMode InitialFocusMode
		{
			get
			{
				return currentApplication._initialFocusMode;
			}
			set
			{
				currentApplication._initialFocusMode = value;
			}
		}

		/// <summary>
		/// Field IDs which asked focusing.
		/// </summary>
		public static List<int> InitialFocusFieldIDs
		{
			get
			{
				return currentApplication.initialFocusFieldIDs;
			}
		}

		/// <summary>
		/// Types of documents, instances of which may exist in the batch.
		/// </summary>
		public static ProjectBatchTypes BatchTypes
		{
			get
			{
				return currentApplication._batchTypes;
			}
		}

		/// <summary>
		/// Finds the resource with the specified name.
		/// </summary>
		/// <param name="styleName">Name of the resource to be found.</param>
		/// <returns>Found resource or null if not found.</returns>
		public static Style GetXamlStyle(string styleName)
		{
			// The cast fails if a resource with this name exists but is not a Style.
			return (Style)currentApplication.Resources[styleName];
		}

		/// <summary>
		/// Finds the resource with the specified name.
		/// </summary>
		/// <param name="brushName">Name of the resource to be found.</param>
		/// <returns>Found resource or null if not found.</returns>
		public static Brush GetXamlBrush(string brushName)
		{
			return (Brush)currentApplication.Resources[brushName];
		}
	}
}
