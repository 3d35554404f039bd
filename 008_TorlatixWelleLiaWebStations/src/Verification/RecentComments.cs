/*
 * Keeps a most-recent-first list of up to ten comments in a browser cookie. The constructor loads
 * the list from the document's cookies. Adding or deleting a comment updates the list and at once
 * writes the whole list back through a setCookie function read from the page's window. Each
 * comment is stored as Base64 of its UTF-16 bytes, HTML-encoded, and entries are joined with an
 * underscore, which Base64 output never contains.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Collections.Generic;
	using System.Windows.Browser;

	public class RecentComments {
		public const string RecentCommentsCookieName = "FlexiRecentComments";
		public const string CommentSeparator = "_";
		public const int MaxRecentCommentCount = 10;

		public RecentComments() {
			string[] cookies = HtmlPage.Document.Cookies.Split(";".ToCharArray());

			foreach (string cookie in cookies) {
				string curCookie = cookie.Trim();

				// A cookie that is exactly the name, with nothing after it, is skipped; only the
				// first matching cookie is loaded, and then the constructor returns.
				if (curCookie.StartsWith(RecentCommentsCookieName) && curCookie != RecentCommentsCookieName) {
					curCookie = curCookie.Replace(RecentCommentsCookieName + "=", string.Empty);
					string[] encodedRecentComments = curCookie.Split(CommentSeparator.ToCharArray());
					foreach (string encodedComment in encodedRecentComments) {
						_recentComments.Add(decodeString(encodedComment));
					}

					return;
				}
			}
		}

		public string[] GetRecentComments() {
			return _recentComments.ToArray();
		}

		public void AddRecentComment(string addedComment) {
			if (string.IsNullOrEmpty(addedComment)) {
				return;
			}
			// Removing first moves a repeated comment to the front instead of duplicating it. The
			// range then trims the list to MaxRecentCommentCount, so with ten stored, a new
			// comment drops the oldest.
			_recentComments.Remove(addedComment);
			_recentComments.Insert(0, addedComment);
			_recentComments = _recentComments.GetRange(0, Math.Min(MaxRecentCommentCount, _recentComments.Count));
			saveRecentComments();
		}

		public void DeleteRecentComment(string deletedComment) {
			if (string.IsNullOrEmpty(deletedComment)) {
				return;
			}
			_recentComments.Remove(deletedComment);
			saveRecentComments();
		}

		private static string encodeString(string plainString) {
			if (string.IsNullOrEmpty(plainString)) {
				return string.Empty;
			}
			byte[] b = System.Text.Encoding.Unicode.GetBytes(plainString);
			string base64EncodedComment = Convert.ToBase64String(b);
			return HttpUtility.HtmlEncode(base64EncodedComment);
		}

		private static string decodeString(string encodedString) {
			if (string.IsNullOrEmpty(encodedString)) {
				return string.Empty;
			}
			string base64EncodedComment = HttpUtility.HtmlDecode(encodedString);
			byte[] b = Convert.FromBase64String(base64EncodedComment);
			return System.Text.Encoding.Unicode.GetString(b, 0, b.Length);
		}

		private void saveRecentComments() {
			ScriptObject setCookieMethod = (ScriptObject)HtmlPage.Window.GetProperty("setCookie");

			if (_recentComments.Count == 0) {
				setCookieMethod.InvokeSelf(RecentCommentsCookieName, string.Empty);
				return;
			}

			string[] encodedStrings = new string[_recentComments.Count];
			for (int i = 0; i < _recentComments.Count; i++) {
				encodedStrings[i] = encodeString(_recentComments[i]);
			}

			setCookieMethod.InvokeSelf(RecentCommentsCookieName, string.Join(CommentSeparator, encodedStrings));
		}

		private List<string> _recentComments = new List<string>();
	}
}
