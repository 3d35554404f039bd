/*
 * Keeps the verification station's per-user state in browser cookies, in the ASP.NET session, and
 * through ApplicationServerWrapper user strings, so pages can read and write it through typed
 * static properties. Most cookie values pass through EncodeString and DecodeString. Login and
 * password cookies use AES with a key read from NonLocalizedResources instead. The private service
 * helpers at the end do the work. findCookie looks in the outgoing response before the incoming
 * request, so a value written earlier in the same request is read back. The getUser and setUser
 * helpers treat the cookie as a cache in front of the application server, and ask the server only
 * when the cookie is empty or unusable.
 */
#region using

using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Text;
using System.Web;
using System.IO;
using System.Configuration;
using Resources;
using Microsoft.Win32;
using System.Web.UI;
#endregion
#region namespace

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Every member is static and reaches HttpContext.Current, so it is only usable while an HTTP
	/// request is being handled.
	/// </summary>
	public static class UserSettings
	{
		#region Cookies and server session keys const

		/// <summary>
		/// Cookie names for the two ticket forms; AuthTicket and CustomAuthTicket store their
		/// values raw, without EncodeString.
		/// </summary>
		public static string CustomAuthTicketCookieName = @"WelleLiaCustomAuthTicket";

		public static string AuthTicketCookieName = @"WelleLiaTmpPrn";

		/// <summary>
		/// A multi-valued cookie whose subkeys TempLoginKey and TempPasswordKey hold the
		/// AES-encrypted login and password written by SetUserAuth.
		/// </summary>
		public static string AuthCookieName = @"WelleLiaTmpSts";
		public static string TempLoginKey = @"Key";
		public static string TempPasswordKey = @"Val";

		/// <summary>
		/// Public so other code can name the same cookie that the UserToken property reads and
		/// writes.
		/// </summary>
		public const string UserTokenKey = @"UserToken";

		/// <summary>
		/// Sentinel written for cleared ids and returned by getUserInteger when neither the cookie
		/// nor the server has a usable number.
		/// </summary>
		private const int InvalidValue = -1;

		/// <summary>
		/// The keys below serve both as cookie names and as names of user strings on the
		/// application server, depending on which helper is called with them.
		/// </summary>
		private const string UserFullNameKey = @"FCUserFullName";
		private const string CurrentProjectNameKey = @"FCCurrentProjectName";

		private const string UserIdKey = @"CurrentVerificationUserId";
		private const string UserLanguageKey = @"FCUserLang";

		private const string UserRoleKey = @"CurrentVerificationUserRole";

		private const string ApplicationServerDatabaseGuidKey = @"ApplicationServerDatabaseGuid";

		private const string CurrentProjectIdKey = @"CurrentProjectId";
		private const string CurrentEFormProjectIdKey = @"CurrentEFormProjectId";
		private const string CurrentEFormBatchTypeIdKey = @"CurrentEFormBatchTypeId";
		private const string CurrentEFormDefinitionIdKey = @"CurrentEFormDefinitionId";

		private const string CurrentProjectGuidKey = @"CurrentProjectGuid";
		private const string CurrentSessionIdKey = @"CurrentSessionId";
		private const string CurrentExploredQueueKey = @"CurrentExploredQueue";
		private const string CurrentExploredQueueNameKey = @"CurrentExploredQueueName";
		private const string CurrentQueueStageTypeKey = @"CurrentQueueStageType";
		private const string CurrentTaskIdKey = @"CurrentTaskId";
		private const string CurrentBatchIdKey = @"CurrentBatchId";
		private const string CurrentDocumentIdKey = @"CurrentDocumentId";
		private const string CurrentPageIdKey = @"CurrentPageId";
		private const string CurrentQueueIdKey = @"CurrentQueueId";

		private const string AvailableTasksKey = @"AvailableTasks";
		private const string QueueTaskCountsKey = @"QueueTaskCounts";
		private const string QueuePersonalTaskCountsKey = @"QueuePersonalTaskCounts";
		private const string QueueMaxTaskPrioritiesKey = @"QueueMaxTaskPriorities";
		private const string PostponedTasksKey = @"PostponedTasks";
		private const string BatchTypesPropertiesKey = @"BatchTypesProperties";
		private const string AvailableQueueIdsKey = @"AvailableQueueIds";
		private const string NonInteractiveQueueIdsKey = @"NonInteractiveQueueIds";

		private const string AvailableBatchesKey = @"AvailableBatches";
		private const string CurrentBatchDocumentsKey = @"CurrentBatchDocuments";
		private const string CurrentDocumentPagesKey = @"CurrentDocumentPages";

		private const string IsQueueListShownKey = @"IsQueueListShown";

		private const string DeferredRoleIdKey = @"DeferredRoleId";
		private const string DeferredTaskIdKey = @"DeferredTaskId";

		#endregion

		/// <summary>
		/// Produces Base64 of the string's UTF-16 bytes, then HTML-encodes it. Example: "A" gives
		/// bytes 41 00, which gives "QQA=". The value is reversible encoding with no key. Null or
		/// empty input gives an empty string, and DecodeString maps empty back to empty.
		/// </summary>
		public static string EncodeString(string plainString)
		{
			if(String.IsNullOrEmpty(plainString))
			{
				return String.Empty;
			}

			byte[] plainDataBuffer = Encoding.Unicode.GetBytes( plainString );
			string base64String = Convert.ToBase64String( plainDataBuffer );

			return HttpUtility.HtmlEncode( base64String );
		}

		/// <summary>
		/// Encrypts the UTF-8 bytes with AES-128 and returns Base64 text. DecodeTaggedString must
		/// use the same resource key to reverse it.
		/// </summary>
		public static string EncodeTaggedString(string plainString)
		{
			if (String.IsNullOrEmpty(plainString))
			{
				return String.Empty;
			}

			byte[] plainDataBuffer = Encoding.UTF8.GetBytes(plainString);
			// The same decoded resource bytes serve as Key and IV, so they must be 16 bytes long
			// to satisfy the 128-bit block size, or setting IV throws. The same input therefore
			// always yields the same output.
			byte[] sessionTagSymmeticKey = Convert.FromBase64String( NonLocalizedResources.SessionTag );

			string encodedData = string.Empty;

			using ( SymmetricAlgorithm aesAlg = new AesManaged() )
			{
				aesAlg.BlockSize = 128;
				aesAlg.KeySize = 128;
				aesAlg.Key = sessionTagSymmeticKey;
				aesAlg.IV = sessionTagSymmeticKey;

				using ( ICryptoTransform encryptor = aesAlg.CreateEncryptor() )
				{
					using ( var outStream = new MemoryStream() )
					{
						using ( CryptoStream encryptStream = new CryptoStream( outStream, encryptor, CryptoStreamMode.Write ) )
						{
							encryptStream.Write( plainDataBuffer, 0, plainDataBuffer.Length );
							// The stream is closed before reading outStream so the final padded
							// block is flushed into it; ToArray still works on a MemoryStream
							// after it is closed.
							encryptStream.Flush();
							encryptStream.Close();
							byte[] encryptedBytes = outStream.ToArray();
							encodedData = Convert.ToBase64String( encryptedBytes );
						}
					}
				}
			}

			return encodedData;
		}

		/// <summary>
		/// Reverses EncodeString: HTML-decode, Base64-decode, then read the bytes as UTF-16. Input
		/// that is not valid Base64 throws FormatException, which getCookieString catches and logs.
		/// </summary>
		public static string DecodeString(string encodedString)
		{
			if(String.IsNullOrEmpty(encodedString))
			{
				return String.Empty;
			}

			string rawString = HttpUtility.HtmlDecode(encodedString);

			// decode string
			byte[] encryptedDataBuffer = Convert.FromBase64String(rawString);
			return Encoding.Unicode.GetString(encryptedDataBuffer, 0, encryptedDataBuffer.Length);
		}

		/// <summary>
		/// Reverses EncodeTaggedString. Bad Base64, a wrong key or bad padding throw to the caller;
		/// UserLogin and UserPassword swallow that and return empty.
		/// </summary>
		public static string DecodeTaggedString(string encodedString)
		{
			if (String.IsNullOrEmpty(encodedString))
			{
				return String.Empty;
			}

			byte[] encryptedBytes = Convert.FromBase64String( encodedString );
			byte[] sessionTagSymmeticKey = Convert.FromBase64String( NonLocalizedResources.SessionTag );

			string decodedData = string.Empty;

			using ( SymmetricAlgorithm aesAlg = new AesManaged() )
			{
				aesAlg.BlockSize = 128;
				aesAlg.KeySize = 128;
				aesAlg.Key = sessionTagSymmeticKey;
				aesAlg.IV = sessionTagSymmeticKey;

				using ( ICryptoTransform decryptor = aesAlg.CreateDecryptor() )
				{
					using ( var outStream = new MemoryStream() )
					{
						// Closing the stream runs the final block transform and removes the
						// padding before the plaintext is copied out.
						CryptoStream decryptStream = new CryptoStream( outStream, decryptor, CryptoStreamMode.Write );
						decryptStream.Write( encryptedBytes, 0, encryptedBytes.Length );
						decryptStream.Flush();
						decryptStream.Close();
						byte[] plainDataBuffer = outStream.ToArray();
						decodedData = Encoding.UTF8.GetString( plainDataBuffer, 0, plainDataBuffer.Length );
					}
				}
			}

			return decodedData;
		}

		/// <summary>
		/// Session cookie holding an EncodeString-encoded token, with no expiry set.
		/// </summary>
		public static string UserToken
		{
			get
			{
				return getCookieString(UserTokenKey);
			}
			set
			{
				setCookieString(UserTokenKey, value, false);
			}
		}

		/// <summary>
		/// Reads and writes the raw ticket cookie. Any exception, such as no current HttpContext,
		/// gives an empty string on read and is ignored on write.
		/// </summary>
		public static string AuthTicket
		{
			get
			{
				try
				{
					HttpCookie ticket = findCookie(AuthTicketCookieName);
					// A missing cookie or a null value both come back as an empty string, never
					// null.
					return (ticket == null) ? string.Empty : ticket.Value ?? string.Empty;
				}
				catch (Exception)
				{ }
				return string.Empty;
			}
			set
			{
				try
				{
					HttpCookie ticket = findCookie(AuthTicketCookieName);
					if (ticket == null)
					{
						ticket = new HttpCookie(AuthTicketCookieName);
					}
					ticket.Value = value;

					// Response.Cookies.Set replaces any cookie of the same name already queued in
					// this response, so repeated writes in one request keep only the last value.
					HttpContext.Current.Response.Cookies.Set(ticket);
				}
				catch (Exception)
				{ }
			}
		}

		/// <summary>
		/// Same pattern as AuthTicket, under a separate cookie name.
		/// </summary>
		public static string CustomAuthTicket
		{
			get
			{
				try
				{
					HttpCookie ticket = findCookie(CustomAuthTicketCookieName);
					return (ticket == null) ? string.Empty : ticket.Value ?? string.Empty;
				}
				catch (Exception)
				{ }
				return string.Empty;
			}
			set
			{
				try
				{
					HttpCookie ticket = findCookie(CustomAuthTicketCookieName);
					if (ticket == null)
					{
						ticket = new HttpCookie(CustomAuthTicketCookieName);
					}
					ticket.Value = value;

					HttpContext.Current.Response.Cookies.Set(ticket);
				}
				catch (Exception)
				{ }
			}
		}

		/// <summary>
		/// Returns the decrypted login from the AuthCookieName subkey. A missing cookie, a cookie
		/// without subkeys, or a decryption failure all give an empty string.
		/// </summary>
		public static string UserLogin
		{
			get
			{
				try
				{
					var ticketCookie = findCookie(AuthCookieName);
					if (ticketCookie == null || !ticketCookie.HasKeys)
					{
						return string.Empty;
					}
					string retUserLogin = string.Empty;
					if ( ticketCookie != null )
					{
						retUserLogin = DecodeTaggedString( ticketCookie[TempLoginKey] );
					}

					return retUserLogin;
				}
				catch
				{}
				return string.Empty;
			}
		}

		/// <summary>
		/// Same as UserLogin but for the password subkey; both read the cookie that SetUserAuth
		/// writes.
		/// </summary>
		public static string UserPassword
		{
			get
			{
				try
				{
					var ticketCookie = findCookie(AuthCookieName);
					if (ticketCookie == null || !ticketCookie.HasKeys)
					{
						return string.Empty;
					}

					string retUserPassword = string.Empty;
					if ( ticketCookie != null )
					{
						retUserPassword = DecodeTaggedString( ticketCookie[TempPasswordKey] );
					}

					return retUserPassword;
				}
				catch
				{}
				return string.Empty;
			}
		}

		/// <summary>
		/// The deferred ids are plain encoded session cookies and are never sent to the application
		/// server. getCookieInteger turns a missing cookie into 0.
		/// </summary>
		public static int DeferredRoleId
		{
			get { return getCookieInteger(DeferredRoleIdKey);}
			set { setCookieInteger(DeferredRoleIdKey, value, false);}
		}

		public static int DeferredTaskId
		{
			get { return getCookieInteger(DeferredTaskIdKey); }
			set { setCookieInteger(DeferredTaskIdKey, value, false); }
		}

		/// <summary>
		/// URL-encoded so that spaces, semicolons and non-ASCII characters in the name survive as a
		/// cookie value; the getter URL-decodes before returning.
		/// </summary>
		public static string UserFullName
		{
			get
			{
				string result = string.Empty;
				try
				{
					HttpCookie cookie = findCookie(UserFullNameKey);
					result = (cookie == null) ? string.Empty : HttpUtility.UrlDecode(cookie.Value);
				}
				catch
				{
					result = string.Empty;
				}

				return result ?? string.Empty;
			}
			set
			{
				try
				{
					HttpCookie cookie = findCookie(UserFullNameKey);
					if (cookie == null)
					{
						cookie = new HttpCookie(UserFullNameKey);
					}
					cookie.Value = HttpUtility.UrlEncode(value);

					HttpContext.Current.Response.Cookies.Set(cookie);
				}
				catch
				{}
			}
		}

		public static string CurrentProjectName
		{
			get
			{
				string result = string.Empty;
				try
				{
					HttpCookie cookie = findCookie(CurrentProjectNameKey);
					result = (cookie == null) ? string.Empty : HttpUtility.UrlDecode(cookie.Value);
				}
				catch
				{
					result = string.Empty;
				}

				return result ?? string.Empty;
			}
			set
			{
				try
				{
					HttpCookie cookie = findCookie(CurrentProjectNameKey);
					if (cookie == null)
					{
						cookie = new HttpCookie(CurrentProjectNameKey);
					}
					cookie.Value = HttpUtility.UrlEncode(value);

					HttpContext.Current.Response.Cookies.Set(cookie);
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// Uses a literal cookie name and HTML encoding rather than EncodeString, so the stored
		/// value stays close to readable text.
		/// </summary>
		public static string StationsAvailable
		{
			get
			{
				string result = string.Empty;
				try
				{
					HttpCookie cookie = findCookie("FCStationsAvailable");
					result = (cookie == null) ? string.Empty : HttpUtility.HtmlDecode(cookie.Value);
				}
				catch
				{
					result = string.Empty;
				}

				return result ?? string.Empty;
			}
			set
			{
				try
				{
					HttpCookie cookie = findCookie("FCStationsAvailable");
					if (cookie == null)
					{
						cookie = new HttpCookie("FCStationsAvailable");
					}
					cookie.Value = HttpUtility.HtmlEncode(value);

					HttpContext.Current.Response.Cookies.Set(cookie);
				}
				catch
				{
				}
			}
		}

		/// <summary>
		/// The only value written with isPersistent true, so the cookie gets a one-month expiry and
		/// outlives the browser session.
		/// </summary>
		public static int UserId
		{
			get { return getCookieInteger(UserIdKey); }
			set { setCookieInteger( UserIdKey, value, true ); }
		}

		/// <summary>
		/// Falls back to the machine language from the registry when the cookie is empty. It then
		/// caches that result through the setter, so later reads in this request and in later
		/// requests skip the registry.
		/// </summary>
		public static string UserLanguage
		{
			get
			{
				string result = string.Empty;
				try
				{
					HttpCookie cookie = findCookie(UserLanguageKey);
					result = (cookie == null) ? string.Empty : HttpUtility.HtmlDecode(cookie.Value);
				}
				catch
				{
					result = string.Empty;
				}

				if (!string.IsNullOrEmpty(result))
				{
					return result;
				}

				result = getLanguageFromFineObjects();
				// Reassigning through the property queues the cookie in the response, where
				// findCookie finds it in this same request.
				UserLanguage = result;

				return result;
			}
			set
			{
				try
				{
					HttpCookie cookie = findCookie(UserLanguageKey);
					if (cookie == null)
					{
						cookie = new HttpCookie(UserLanguageKey);
					}
					cookie.Value = HttpUtility.HtmlEncode(value);
					// Unlike the other cookies here, the language cookie always expires six months
					// from the time it is written.
					cookie.Expires = DateTime.Now.AddMonths(6);

					HttpContext.Current.Response.Cookies.Set(cookie);
				}
				catch
				{}
			}
		}

		/// <summary>
		/// Stored as a serialized string through the cookie and application-server pair. Assigning
		/// null stores an empty string, and the getter passes whatever string is stored to
		/// RoleProperties.Deserialize.
		/// </summary>
		public static RoleProperties UserRole
		{
			get
			{
				return RoleProperties.Deserialize( getUserString( UserRoleKey ) );
			}
			set
			{
				setUserString( UserRoleKey, ( value != null ) ? value.Serialize() : String.Empty );
			}
		}

		public static string ApplicationServerDatabaseGuid
		{
			get
			{
				return getCookieString( ApplicationServerDatabaseGuidKey );
			}
			set
			{
				setCookieString( ApplicationServerDatabaseGuidKey, value, false );
			}
		}

		/// <summary>
		/// The integer properties below use getUserInteger and setUserInteger. Each write goes to
		/// both the cookie and the application server, and a read asks the server only when the
		/// cookie does not hold a positive number.
		/// </summary>
		public static int CurrentProjectId
		{
			get
			{
				return getUserInteger( CurrentProjectIdKey );
			}
			set
			{
				setUserInteger( CurrentProjectIdKey, value );
			}
		}

		public static int CurrentEFormProjectId
		{
			get
			{
				return getUserInteger(CurrentEFormProjectIdKey);
			}
			set
			{
				setUserInteger(CurrentEFormProjectIdKey, value);
			}
		}

		public static int CurrentEFormBatchTypeId
		{
			get
			{
				return getUserInteger(CurrentEFormBatchTypeIdKey);
			}
			set
			{
				setUserInteger(CurrentEFormBatchTypeIdKey, value);
			}
		}

		public static int CurrentEFormDefinitionId
		{
			get
			{
				return getUserInteger( CurrentEFormDefinitionIdKey );
			}
			set
			{
				setUserInteger( CurrentEFormDefinitionIdKey, value );
			}
		}

		/// <summary>
		/// An empty stored string yields Guid.Empty. A non-empty string that is not a valid GUID
		/// makes the Guid constructor throw FormatException to the caller.
		/// </summary>
		public static Guid CurrentProjectGuid
		{
			get
			{
				string guidString = getUserString( CurrentProjectGuidKey );
				if ( !String.IsNullOrEmpty( guidString ) )
				{
					return new Guid( guidString );
				}
				return Guid.Empty;
			}
			set
			{
				setUserString( CurrentProjectGuidKey, value.ToString() );
			}
		}

		public static int CurrentSessionId
		{
			get
			{
				return getUserInteger( CurrentSessionIdKey );
			}
			set
			{
				setUserInteger( CurrentSessionIdKey, value );
			}
		}

		/// <summary>
		/// Stored under CurrentExploredQueueKey; the property name and the key name differ, so
		/// search by key when tracing stored data.
		/// </summary>
		public static string CurrentQueueStageIds
		{
			get
			{
				return getUserString( CurrentExploredQueueKey );
			}
			set
			{
				setUserString( CurrentExploredQueueKey, value );
			}
		}

		public static int CurrentQueueStageType
		{
			get
			{
				return getUserInteger( CurrentQueueStageTypeKey );
			}
			set
			{
				setUserInteger( CurrentQueueStageTypeKey, value );
			}
		}

		public static string CurrentQueueName
		{
			get
			{
				return getUserString( CurrentExploredQueueNameKey );
			}
			set
			{
				setUserString( CurrentExploredQueueNameKey, value );
			}
		}

		public static int CurrentTaskId
		{
			get
			{
				return getUserInteger( CurrentTaskIdKey );
			}
			set
			{
				setUserInteger( CurrentTaskIdKey, value );
			}
		}

		public static int CurrentBatchId
		{
			get
			{
				return getUserInteger( CurrentBatchIdKey );
			}
			set
			{
				setUserInteger( CurrentBatchIdKey, value );
			}
		}

		public static int CurrentDocumentId
		{
			get
			{
				return getUserInteger( CurrentDocumentIdKey );
			}
			set
			{
				setUserInteger( CurrentDocumentIdKey, value );
			}
		}

		public static int CurrentPageId
		{
			get
			{
				return getUserInteger( CurrentPageIdKey );
			}
			set
			{
				setUserInteger( CurrentPageIdKey, value );
			}
		}

		/// <summary>
		/// The list properties from here to EnabledQueueIds are cookie-only, so nothing is sent to
		/// the application server.
		/// </summary>
		public static string AvailableTasks
		{
			get
			{
				return getCookieString( AvailableTasksKey );
			}
			set
			{
				setCookieString( AvailableTasksKey, value, false );
			}
		}

		/// <summary>
		/// Queue id to count maps, kept in a cookie in the "key:value;key:value" form built by
		/// setCookieDictionary; a missing cookie reads as an empty dictionary, not null.
		/// </summary>
		public static Dictionary< int, int > QueueIdTaskCountMapping
		{
			get
			{
				return getCookieDictionary( QueueTaskCountsKey );
			}
			set
			{
				setCookieDictionary( QueueTaskCountsKey, value );
			}
		}

		public static Dictionary< int, int > QueueIdPersonalTaskCountMapping
		{
			get
			{
				return getCookieDictionary( QueuePersonalTaskCountsKey );
			}
			set
			{
				setCookieDictionary( QueuePersonalTaskCountsKey, value );
			}
		}

		public static Dictionary< int, int > QueueMaxTaskPriorityMapping
		{
			get
			{
				return getCookieDictionary( QueueMaxTaskPrioritiesKey );
			}
			set
			{
				setCookieDictionary( QueueMaxTaskPrioritiesKey, value );
			}
		}

		public static string PostponedTasks
		{
			get
			{
				return getCookieString( PostponedTasksKey );
			}
			set
			{
				setCookieString(PostponedTasksKey, value, false);
			}
		}

		public static string AvailableQueueIds
		{
			get
			{
				return getCookieString( AvailableQueueIdsKey );
			}
			set
			{
				setCookieString( AvailableQueueIdsKey, value, false );
			}
		}

		public static string EnabledQueueIds
		{
			get
			{
				return getCookieString( NonInteractiveQueueIdsKey );
			}
			set
			{
				setCookieString( NonInteractiveQueueIdsKey, value, false );
			}
		}

		/// <summary>
		/// An int flag stored through getUserInteger, so a stored 0 is not treated as a cached
		/// value and causes a server lookup.
		/// </summary>
		public static int IsQueueListShown
		{
			get
			{
				return getUserInteger( IsQueueListShownKey );
			}
			set
			{
				setUserInteger( IsQueueListShownKey, value );
			}
		}

		/// <summary>
		/// Cached in session state. On a miss, or when the cast fails, it fetches from the
		/// application server and stores the result back. If that fetch throws, the error is logged
		/// and null is returned.
		/// </summary>
		public static BatchTypeProperties[] BatchTypesProperties
		{
			get
			{
				try
				{
					BatchTypeProperties[] batchTypesProperties = (BatchTypeProperties[])HttpContext.Current.Session[ BatchTypesPropertiesKey ];
					if ( batchTypesProperties != null )
					{
						return batchTypesProperties;
					}
				}
				catch ( Exception exception )
				{
					ApplicationLogger.WriteExceptionToLog( exception );
				}

				BatchTypeProperties[] retBatchTypesProperties = null;

				try
				{
					retBatchTypesProperties = ApplicationServerWrapper.GetBatchTypesProperties();
					HttpContext.Current.Session[BatchTypesPropertiesKey] = retBatchTypesProperties;
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog( exception );
				}

				return retBatchTypesProperties;
			}
			set
			{
				try
				{
					HttpContext.Current.Session[BatchTypesPropertiesKey] = value;
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog( exception );
				}
			}
		}

		/// <summary>
		/// Session-only arrays with no server fallback; null when never set or when the session
		/// entry has another type, which is logged.
		/// </summary>
		public static BatchProperties[] AvailableBatches
		{
			get
			{
				try
				{
					return (BatchProperties[])HttpContext.Current.Session[AvailableBatchesKey];
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog(exception);
				}
				return null;
			}
			set
			{
				try
				{
					HttpContext.Current.Session[AvailableBatchesKey] = value;
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog(exception);
				}
			}
		}

		public static DocumentProperties[] CurrentBatchDocuments
		{
			get
			{
				try
				{
					return (DocumentProperties[])HttpContext.Current.Session[CurrentBatchDocumentsKey];
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog(exception);
				}
				return null;
			}
			set
			{
				try
				{
					HttpContext.Current.Session[CurrentBatchDocumentsKey] = value;
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog(exception);
				}
			}
		}

		public static PageProperties[] CurrentDocumentPages
		{
			get
			{
				try
				{
					return (PageProperties[])HttpContext.Current.Session[CurrentDocumentPagesKey];
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog(exception);
				}
				return null;
			}
			set
			{
				try
				{
					HttpContext.Current.Session[CurrentDocumentPagesKey] = value;
				}
				catch (Exception exception)
				{
					ApplicationLogger.WriteExceptionToLog(exception);
				}
			}
		}

		/// <summary>
		/// Resets the project and e-form ids to -1 and the role to empty, in cookies only. The
		/// application server values stay as they were.
		/// </summary>
		public static void ClearCookies()
		{
			setCookieInteger(CurrentProjectIdKey, InvalidValue, false);
			setCookieString(UserRoleKey, string.Empty, false);
			setCookieInteger(CurrentEFormProjectIdKey, InvalidValue, false);
			setCookieInteger(CurrentEFormBatchTypeIdKey, InvalidValue, false);
			setCookieInteger(CurrentEFormDefinitionIdKey, InvalidValue, false);
		}

		/// <summary>
		/// When AppSettings["UseAuthenticationTicket"] equals "true", ignoring case, and a ticket
		/// is given, only the ticket cookie is written. Otherwise the login and password are
		/// encrypted into one multi-valued cookie.
		/// </summary>
		public static void SetUserAuth(string ticket, string login, string password)
		{
			if (bool.TrueString.Equals(ConfigurationManager.AppSettings["UseAuthenticationTicket"], StringComparison.OrdinalIgnoreCase) &&
				!string.IsNullOrEmpty(ticket))
			{
				AuthTicket = ticket;
				return;
			}

			HttpCookie authCookie = new HttpCookie( AuthCookieName );
			authCookie[ TempLoginKey ] = EncodeTaggedString(login);
			authCookie[ TempPasswordKey ] = EncodeTaggedString(password);
			// The cookie is marked Secure only when the current request arrived over HTTPS, so
			// browsers then send it back only on secure connections.
			authCookie.Secure = HttpContext.Current.Request.IsSecureConnection;
			HttpContext.Current.Response.Cookies.Set(authCookie);
		}

		/// <summary>
		/// Empties the login and password cookie's value when it has one, and always empties the
		/// ticket cookie. The cookies remain but carry no credentials.
		/// </summary>
		public static void ClearUserAuth()
		{
			HttpCookie authCookie = findCookie(AuthCookieName);
			if (authCookie != null && !string.IsNullOrEmpty(authCookie.Value))
			{
				authCookie.Value = "";
				HttpContext.Current.Response.Cookies.Set(authCookie);
			}

			AuthTicket = string.Empty;
		}

		/// <summary>
		/// Clears credentials first, then resets the id, name and station cookies. UserId is
		/// written as -1 with the one-month persistent expiry.
		/// </summary>
		public static void ClearUserData()
		{
			ClearUserAuth();

			UserId = InvalidValue;
			UserFullName = string.Empty;
			StationsAvailable = string.Empty;
		}

		#region Service

		/// <summary>
		/// Looks in Response.Cookies first so values set earlier in this request win over the ones
		/// the browser sent. Only if the name is absent there does it fall back to Request.Cookies,
		/// which yields null when the browser sent none.
		/// </summary>
		private static HttpCookie findCookie(string cookieName)
		{
			if (String.IsNullOrEmpty(cookieName))
			{
				return null;
			}

			// AllKeys is searched instead of indexing Response.Cookies by name, because that
			// indexer would create and add an empty cookie when the name is missing.
			int index = Array.IndexOf(HttpContext.Current.Response.Cookies.AllKeys, cookieName);
			if (index == -1)	// Not found in Response cookies collection
			{
				return HttpContext.Current.Request.Cookies[cookieName];
			}

			return HttpContext.Current.Response.Cookies[index];
		}

		/// <summary>
		/// Decodes with DecodeString; a missing cookie or a decoding error gives an empty string,
		/// and the error is logged.
		/// </summary>
		private static string getCookieString(string cookieName)
		{
			if (String.IsNullOrEmpty(cookieName))
			{
				return String.Empty;
			}

			try
			{
				HttpCookie cookie = findCookie(cookieName);
				return (cookie != null) ? DecodeString(cookie.Value) : String.Empty;
			}
			catch ( Exception exception )
			{
				ApplicationLogger.WriteExceptionToLog( exception );
				return String.Empty;
			}
		}

		/// <summary>
		/// Reuses a cookie already in the response or request when present, so its other properties
		/// such as expiry are kept. It sets the encoded value and re-adds the cookie to the
		/// response.
		/// </summary>
		private static void setCookieString(string cookieName, string cookieValue, bool isPersistent)
		{
			if (String.IsNullOrEmpty(cookieName))
			{
				return;
			}

			try
			{
				HttpCookie cookie = findCookie(cookieName);
				if (cookie == null)
				{
					cookie = new HttpCookie(cookieName);
				}

				cookie.Value = EncodeString(cookieValue);

				if (isPersistent)
				{
					// Expiry is relative to server local time; non-persistent calls leave any
					// existing expiry untouched.
					cookie.Expires = DateTime.Now.AddMonths(1);
				}

				HttpContext.Current.Response.Cookies.Set(cookie);
			}
			catch (Exception exception)
			{
				ApplicationLogger.WriteExceptionToLog(exception);
			}
		}

		/// <summary>
		/// Missing, empty or non-numeric values all become 0, unlike getUserInteger, which uses -1
		/// for the same cases.
		/// </summary>
		private static int getCookieInteger(string cookieName)
		{
			string stringValue = getCookieString(cookieName);
			int intValue;
			if (!String.IsNullOrEmpty(stringValue) && int.TryParse(stringValue, out intValue))
			{
				return intValue;
			}

			return 0;
		}

		private static void setCookieInteger(string cookieName, int cookieValue, bool isPersistent)
		{
			setCookieString(cookieName, cookieValue.ToString(), isPersistent);
		}

		/// <summary>
		/// Splits on both ';' and ':' at once and reads the pieces in pairs. Example: "3:10;7:2"
		/// gives ["3","10","7","2"], which gives {3:10, 7:2}.
		/// </summary>
		private static Dictionary< int, int > getCookieDictionary(string cookieName)
		{
			var retDictionary = new Dictionary< int, int >();

			string cookieString = getCookieString( cookieName );
			if ( String.IsNullOrEmpty( cookieString ) )
			{
				return retDictionary;
			}

			string[] dictionaryPairStringsArray = cookieString.Split( @";:".ToCharArray(), StringSplitOptions.RemoveEmptyEntries );
			// Stopping at Length - 1 drops an unpaired last piece. A pair is skipped only when
			// either side fails int.TryParse, and a repeated key keeps its last value.
			for ( int i = 0; i < ( dictionaryPairStringsArray.Length - 1 ); i+= 2 )
			{
				int key, value;
				if ( int.TryParse( dictionaryPairStringsArray[ i ], out key ) && int.TryParse( dictionaryPairStringsArray[ i + 1 ], out value ) )
				{
					retDictionary[ key ] = value;
				}
			}

			return retDictionary;
		}

		/// <summary>
		/// Null and empty dictionaries both store an empty string, which the getter reads back as
		/// an empty dictionary.
		/// </summary>
		private static void setCookieDictionary(string cookieName, Dictionary< int, int > dictionary)
		{
			if ( ( dictionary == null ) || ( dictionary.Count == 0 ) )
			{
				setCookieString( cookieName, String.Empty, false );
				return;
			}
			List< string > dictionaryPairsStrings = new List< string >();
			foreach ( KeyValuePair< int, int > dictionaryPair in dictionary )
			{
				dictionaryPairsStrings.Add( dictionaryPair.Key + @":" + dictionaryPair.Value );
			}
			setCookieString( cookieName, String.Join( @";", dictionaryPairsStrings.ToArray() ), false );
		}

		/// <summary>
		/// Cookie first. When the cookie is empty it asks the application server, treating null as
		/// empty, and caches the answer in a cookie so the next read in this request finds it
		/// through findCookie.
		/// </summary>
		private static string getUserString(string key)
		{
			string cookieValue = getCookieString( key );
			if ( !string.IsNullOrEmpty( cookieValue ) )
			{
				return cookieValue;
			}
			cookieValue = ApplicationServerWrapper.GetUserString( key ) ?? String.Empty;
			setCookieString( key, cookieValue, false );
			return cookieValue;
		}

		/// <summary>
		/// Writes the cookie before the server; if the server call throws, the cookie change has
		/// already been queued.
		/// </summary>
		private static void setUserString(string key, string value)
		{
			setCookieString(key, value, false);
			ApplicationServerWrapper.SetUserString(key, value);
		}

		/// <summary>
		/// A cookie value is accepted only when it parses to a number above 0. For example, a
		/// cached "-1" or "0" triggers a new server lookup on every read.
		/// </summary>
		private static int getUserInteger(string key)
		{
			string cookieValue = getCookieString( key );
			int cookieIntegerValue;
			if ( !string.IsNullOrEmpty( cookieValue ) && int.TryParse( cookieValue, out cookieIntegerValue ) && ( cookieIntegerValue > 0 ) )
			{
				return cookieIntegerValue;
			}
			string value = ApplicationServerWrapper.GetUserString( key );

			// A server value that is missing or not a number becomes -1. A parsed server value is
			// returned as is, even 0 or negative, and is cached in the cookie as text.
			if ( string.IsNullOrEmpty( value ) || !int.TryParse( value, out cookieIntegerValue ) )
			{
				cookieIntegerValue = InvalidValue;
			}
			setCookieString( key, cookieIntegerValue.ToString(), false );
			return cookieIntegerValue;
		}

		/// <summary>
		/// Sends the same decimal text to both stores, so getUserInteger can parse either source
		/// the same way.
		/// </summary>
		private static void setUserInteger(string key, int value)
		{
			setCookieString( key, value.ToString(), false );
			ApplicationServerWrapper.SetUserString( key, value.ToString() );
		}

		/// <summary>
		/// Reads a language value from the local machine registry at a path and name held in
		/// NonLocalizedResources, and maps it to a culture name.
		/// </summary>
		private static string getLanguageFromFineObjects()
		{
			string registryFinObjectsLanguage;

			try
			{
				// Registry.GetValue returns the default given here when the value is missing. It
				// returns null when the key itself is missing, and a non-string value also becomes
				// null after the as cast. Any of these falls to the default case.
				registryFinObjectsLanguage = Registry.GetValue(Registry.LocalMachine.Name + NonLocalizedResources.FineObjectsInFlexiRegistryPath,
																NonLocalizedResources.FineObjectsLanguageKey, string.Empty) as string;

				// Only the listed string values are recognised, for example "1" gives "ru" and
				// "64" gives "zh-Hans"; any other value, including null, falls back to "en-US".
				switch (registryFinObjectsLanguage)
				{
					case "0":
						return "en-US";
					case "1":
						return "ru";
					case "2":
						return "de";
					case "3":
						return "fr";
					case "5":
						return "es";
					case "6":
						return "it";
					case "15":
						return "pl";
					case "16":
						return "cs";
					case "17":
						return "hu";
					case "27":
						return "pt-BR";
					case "43":
						return "sr";
					case "63":
						return "ko";
					case "64":
						return "zh-Hans";
					default:
						return "en-US";	
				}
			}
			catch (Exception exception)
			{
				// A registry access error is logged and also falls back to "en-US", so the
				// UserLanguage getter always gets a non-empty culture name.
				ApplicationLogger.WriteExceptionToLog(exception);
				return "en-US";
			}
		}

		#endregion
	}
}
#endregion
