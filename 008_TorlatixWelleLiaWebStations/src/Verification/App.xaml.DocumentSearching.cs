/*
 * Locates documents in the application's ordered list of document controls, either by id or by
 * stepping to the neighbouring document that may be opened in the editor. Static wrappers forward
 * to instance methods on the running App, and the neighbour search builds on the index search.
 */
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class App
	{
		public static List<DocumentControl> DocumentControls
		{
			get { return currentApplication._documentControls; }
		}

		public static List<DocumentControl> DeletedDocuments
		{
			get { return currentApplication._deletedDocuments; }
		}

		public static int FindDocumentIndex(int documentId)
		{
			return currentApplication.findDocumentIndex(documentId);
		}

		public static int FindAdjacentDocumentId(int documentId, bool searchForward)
		{
			return currentApplication.findAdjacentDocumentId(documentId, searchForward);
		}

		/// <summary>
		/// Linear scan by Id that returns the first matching position, or -1 when no control has
		/// that id, including on an empty list.
		/// </summary>
		private int findDocumentIndex(int documentId)
		{
			for (int i = 0; i < _documentControls.Count; i++)
			{
				DocumentControl documentControl = _documentControls[i];
				if (documentControl.Id == documentId)
				{
					return i;
				}
			}

			return -1;
		}

		/// <summary>
		/// Steps one position at a time and wraps past either end, returning the id of the first
		/// control whose DocumentXml is null or does not forbid the editor. If none qualifies, the
		/// given id comes back. Example with four controls, the current one at index 3, searching
		/// forward: index 4 wraps to -1 and then 0, so control 0 is returned if eligible.
		/// </summary>
		private int findAdjacentDocumentId(int documentId, bool searchForward)
		{
			int currentDocumentIndex = findDocumentIndex(documentId);
			int searchStep = searchForward ? 1 : -1;

			int checkStartIndex = currentDocumentIndex + searchStep;
			int currentIndex = checkStartIndex;

			// If documentId is not found, the current index is -1; the loop stops when it returns
			// to -1 (backward) or reaches the end of the list (forward), after one full pass.
			while (currentIndex != currentDocumentIndex)
			{
				if (currentIndex < 0)
				{
					currentIndex = _documentControls.Count;
				}
				else if (currentIndex >= _documentControls.Count)
				{
					if (currentDocumentIndex < 0)
					{
						break;
					}
					currentIndex = -1;
				}
				else
				{
					DocumentControl documentControl = _documentControls[currentIndex];
					if (documentControl.DocumentXml == null || !documentControl.DocumentXml.IsDocumentEditorForbidden)
					{
						return documentControl.Id;
					}
				}

				currentIndex += searchStep;
			}

			return documentId;
		}
	}
}
