/*
 * Keeps a per-user, most-recent-first list of up to ten comments in one cookie. Writes encode each
 * comment with UserSettings.EncodeString and join the encoded comments with the separator. Reads
 * split on the separator and decode each piece. A cookie already set in the current response is
 * read before the request cookie, so GetRecentComments after an add or a delete in the same
 * request sees the new list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Container with static methods related to recent comments storage
	/// </summary>
	public static class RecentComments
	{
		#region Constants

		public const string RecentCommentsCookieName = "FlexiRecentComments";

		/// <summary>
		/// Splitting on this character relies on the encoded form of a comment never containing it.
		/// </summary>
		public const string CommentSeparator = "_";

		public const int MaxRecentCommentCount = 10;

		#endregion

		#region Interface

		/// <summary>
		/// Get list of recent comments.
		/// </summary>
		/// <returns></returns>
		public static string[] GetRecentComments()
		{
			string recentCommentsString = getCookieString(RecentCommentsCookieName);
			if (string.IsNullOrEmpty(recentCommentsString))
			{
				return new string[0];
			}
			string[] encodedComments = recentCommentsString.Split(CommentSeparator.ToCharArray());
			string[] recentComments = new string[encodedComments.Length];
			for (int i = 0; i < encodedComments.Length; i++)
			{
				// Decoding happens per piece because only the encoded forms are known to be free
				// of the separator.
				recentComments[i] = UserSettings.DecodeString(encodedComments[i]);
			}
			return recentComments;
		}

		/// <summary>
		/// Add comment to container and possibly remove last element when container is full.
		/// </summary>
		public static void AddRecentComment(string addedComment)
		{
			if (string.IsNullOrEmpty(addedComment))
			{
				return;
			}

			// Remove drops only the first match. Every add removes the old copy before inserting,
			// so the list holds each comment once, e.g. [a,b,c] plus b gives [b,a,c].
			List<string> recentCommentsList = new List<string>(RecentComments.GetRecentComments());

			// if we have the comment, delete old mentions of it before adding a new one
			recentCommentsList.Remove(addedComment);
			recentCommentsList.Insert(0, addedComment);

			// With ten stored comments and a new one the list has eleven entries, and GetRange
			// keeps the first ten, dropping the oldest.
			setRecentComments(recentCommentsList.GetRange(0, Math.Min(MaxRecentCommentCount, recentCommentsList.Count)).ToArray());
		}

		/// <summary>
		/// Remove comment from container.
		/// </summary>
		public static void DeleteRecentComment(string deletedComment)
		{
			if (string.IsNullOrEmpty(deletedComment))
			{
				return;
			}

			List<string> recentCommentsList = new List<string>(RecentComments.GetRecentComments());
			recentCommentsList.Remove(deletedComment);

			setRecentComments(recentCommentsList.ToArray());
		}

		#endregion

		#region Static methods

		private static void setRecentComments(string[] comments)
		{
			// An empty list is stored as an empty cookie value rather than by deleting the cookie,
			// and reading it back returns an empty array.
			if ((comments == null) || (comments.Length == 0))
			{
				setCookieString(RecentCommentsCookieName, string.Empty);
				return;
			}
			string[] encodedComments = new string[comments.Length];
			for (int i = 0; i < comments.Length; i++)
			{
				encodedComments[i] = UserSettings.EncodeString(comments[i]);
			}
			setCookieString(RecentCommentsCookieName, string.Join(CommentSeparator, encodedComments));
		}

		private static HttpCookie findCookie(string cookieName)
		{
			if (string.IsNullOrEmpty(cookieName))
			{
				return null;
			}
			// The lookup searches AllKeys instead of using the name indexer on Response.Cookies,
			// because that indexer adds an empty cookie when the name is missing.
			int index = Array.IndexOf(HttpContext.Current.Response.Cookies.AllKeys, cookieName);
			if (index == -1)
			{
				return HttpContext.Current.Request.Cookies[cookieName];
			}
			return HttpContext.Current.Response.Cookies[index];
		}

		private static string getCookieString(string cookieName)
		{
			if (string.IsNullOrEmpty(cookieName))
			{
				return string.Empty;
			}
			try
			{
				HttpCookie cookie = findCookie(cookieName);
				return (cookie != null) ? cookie.Value : string.Empty;
			}
			catch (Exception err)
			{
				// A failed read is logged and treated as no cookie, i.e. an empty list.
				ApplicationLogger.WriteExceptionToLog(err);
				return string.Empty;
			}
		}

		private static void setCookieString(string cookieName, string cookieValue)
		{
			if (string.IsNullOrEmpty(cookieName))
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

				// A month of comments seems as a reasonable time
				cookie.Value = cookieValue;
				// The expiry is pushed a month ahead, by server local time, on every write.
				cookie.Expires = DateTime.Now.AddMonths(1);

				// Set replaces any cookie of the same name already in the response.
				HttpContext.Current.Response.Cookies.Set(cookie);
			}
			catch (Exception err)
			{
				ApplicationLogger.WriteExceptionToLog(err);
			}
		}

		#endregion
	}
}
