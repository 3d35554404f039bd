/*
 * Fetches the attachment names of the current batch, document and page for one attachment type,
 * treating a null result as an empty array. With a sort expression it returns a sorted copy,
 * ascending or descending by plain string comparison.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Collections.Generic;

	public class AttachmentListDataSource {
		#region Public methods

		public ICollection<string> GetAttachments(int attachmentType, string sortExpression) {
			var type = (AttachmentType)attachmentType;
			string[] attachments = ApplicationServerWrapper.GetAttachments(UserSettings.CurrentBatchId, UserSettings.CurrentDocumentId, UserSettings.CurrentPageId, type)
				?? new string[0];
			if (string.IsNullOrEmpty(sortExpression))
				return attachments;

			var source = new List<string>(attachments);
			// Any sort expression that contains the descending suffix flips the sign of the
			// comparer, so "Name" sorts a-z and "Name" plus the suffix sorts z-a.
			int sortWay = sortExpression.Contains(Resources.NonLocalizedResources.DescendingSuffix) ? -1 : 1;
			source.Sort((string1, string2) => sortWay * string.Compare(string1, string2));
			return source;
		}

		#endregion
	}
}
