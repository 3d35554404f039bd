/*
 * Holds the page-verification model in two static lists, Documents and Content. Each page points
 * to its document through DocID, and a page's index means its position in Content. Setting a
 * page's IsSelected updates its document's IsHighlighted, which then sets IsContrastTitle on every
 * page of that document, so selection flows from page to document and back to pages. Static
 * helpers search the lists by ID and collect selected, cut or contrast-titled indices. They also
 * drive single, additive, range and delayed selection around a shared anchor page.
 * LoadZoomedThumbnail fetches a page image from the hosting page's script in base64 chunks and
 * installs it as the thumbnail.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using System.Windows.Controls.Primitives;

using System.ComponentModel;
using System.Windows.Browser;

using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Scanning.PageVerification
{
    public class BatchPages
    {
        /// <summary>
        /// One document of the batch; it raises PropertyChanged for bound views, and its highlight
        /// is mirrored onto the pages in Content whose DocID equals its ID.
        /// </summary>
        public class DocumentInfo : INotifyPropertyChanged
        {
            private int id = -1;
            private int serverID = -1;
            /// <summary>
            /// While this is false, IsHighlighted ignores every assignment and keeps its current
            /// value.
            /// </summary>
            private bool isExplicit = true;

            private string name = "";
            private int visIndex = -1;
            private string title = "";

            public DocumentInfo(int _id)
            {
                id = _id;
            }

            public int ID
            {
                get { return id; }
                set { id = value; }
            }

            public int ServerID
            {
                get { return serverID; }
                set { serverID = value; }
            }

            public bool IsExplicit
            {
                get { return isExplicit; }
                set
                {
                    isExplicit = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("IsExplicit"));
                }
            }

            public event PropertyChangedEventHandler PropertyChanged;

            public void OnPropertyChanged(PropertyChangedEventArgs e)
            {
                if (PropertyChanged != null)
                    PropertyChanged(this, e);
            }

            public String Name
            {
                get { return name; }
                set
                {
                    name = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Name"));
                    // Title is rebuilt whenever Name or VisIndex is set, so it always reads
                    // "VisIndex. Name".
                    UpdateTitle();
                }
            }

            public int VisIndex
            {
                get { return visIndex; }
                set
                {
                    visIndex = value;
                    // VisIndex raises no notification of its own; only Title reports the change,
                    // and only when its text actually differs.
                    UpdateTitle();
                }
            }

            public string Title
            {
                get { return title; }
            }

            public void UpdateTitle()
            {
                // For VisIndex 3 and Name "Invoice" this gives "3. Invoice"; with the field
                // defaults it gives "-1. ".
                string newTitle = VisIndex.ToString() + ". " + Name;
                if (title != newTitle)
                {
                    title = newTitle;
                    OnPropertyChanged(new PropertyChangedEventArgs("Title"));
                }
            }

            private bool isHighlighted = false;

            public bool IsHighlighted
            {
                get { return isHighlighted; }
                set
                {
                    // Highlight changes are dropped for non-explicit documents, so their pages'
                    // contrast titles stay as they are.
                    if (isExplicit)
                    {
                        if (isHighlighted != value)
                        {
                            isHighlighted = value;
                            OnPropertyChanged(new PropertyChangedEventArgs("IsHighlighted"));

                            // Every page of this document copies the highlight into its contrast
                            // title; assigning the current value again skips both the notification
                            // and this loop.
                            foreach (PageInfo page in Content)
                                if (page.DocID == id)
                                    page.IsContrastTitle = isHighlighted;
                        }
                    }
                }
            }
        };

        /// <summary>
        /// One page: its identity, owning document, view flags and a thumbnail that starts as the
        /// shared loading image.
        /// </summary>
        public class PageInfo : INotifyPropertyChanged
        {
            private const int loadingThumbnailWidth = 90;
            private const int loadingThumbnailHeight = 128;
            /// <summary>
            /// A single loading bitmap is shared by every PageInfo, together with the 90 by 128
            /// size, until SetThumbnailSource gives the page its own image.
            /// </summary>
            private static BitmapImage loadingThumbnail = new BitmapImage(new Uri("../Images/ThumbnailLoading.PNG", UriKind.Relative));

            private int modificationNumber = 0;

            private int id = -1;
            private int docID = -1;
            private int serverID = -1;

            private String name = "";
            private BitmapImage thumbnail = loadingThumbnail;
            private int thumbnailWidth = loadingThumbnailWidth;
            private int thumbnailHeight = loadingThumbnailHeight;


            public PageInfo(int _id, int _modificationNumber)
            {
                id = _id;
                modificationNumber = _modificationNumber;
                DescriptionInitialized = false;
            }

            public int ModificationNumber
            {
                get { return modificationNumber; }
                set { modificationNumber = value; }
            }

            public int ID
            {
                get { return id; }
                set { id = value; }
            }

            public int DocID
            {
                get { return docID; }
                set { docID = value; }
            }

            public int ServerID
            {
                get { return serverID; }
                set { serverID = value; }
            }

            public event PropertyChangedEventHandler PropertyChanged;

            public void OnPropertyChanged(PropertyChangedEventArgs e)
            {
                if (PropertyChanged != null)
                    PropertyChanged(this, e);
            }

            /// <summary>
            /// Sets Name to the one-based position in Content. A pageIndex of -1 means the index is
            /// looked up by ID, so a page missing from Content is named "0".
            /// </summary>
            public void UpdateName(int pageIndex = -1)
            {
                if (pageIndex == -1)
                    pageIndex = BatchPages.FindPageByID(ID);

                Name = (pageIndex + 1).ToString();
            }

            public String Name
            {
                get { return name; }
                set
                {
                    name = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Name"));
                }
            }

            private bool isContrastTitle = false;

            public bool IsContrastTitle
            {
                set
                {
                    isContrastTitle = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("IsContrastTitle"));
                }

                get { return isContrastTitle; }
            }

            private bool isSelected = false;

            public bool IsSelected
            {
                get { return isSelected; }
                set
                {
                    if (isSelected != value)
                    {
                        isSelected = value;
                        OnPropertyChanged(new PropertyChangedEventArgs("IsSelected"));
                        // The document index is looked up before branching, so the page's DocID is
                        // expected to match a document in Documents.
                        int docIndex = BatchPages.FindDocumentByID(docID);
                        if (isSelected)
                        {
                            BatchPages.Documents[docIndex].IsHighlighted = true;
                        }
                        else
                        {
                            // On deselection the document stays highlighted while any other page
                            // of it is still selected; this page is not counted because isSelected
                            // is already false.
                            foreach (PageInfo page in Content)
                                if ((page.DocID == docID) && (page.IsSelected))
                                {
                                    BatchPages.Documents[docIndex].IsHighlighted = true;
                                    return;
                                }
                            // No selected page of the document is left, so it loses its highlight
                            // and, through IsHighlighted, its pages lose their contrast titles.
                            BatchPages.Documents[docIndex].IsHighlighted = false;
                        }
                    }
                }
            }

            private bool isFocused = false;

            public bool IsFocused
            {
                get { return isFocused; }
                set
                {
                    isFocused = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("IsFocused"));
                }
            }

            private bool isExported = false;

            public bool IsExported
            {
                get { return isExported; }
                set
                {
                    isExported = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("IsExported"));
                }
            }


            /// <summary>
            /// Replaces the shared loading image with a bitmap decoded from the stream and copies
            /// its pixel size, then notifies width, height and image so bindings pick up the new
            /// thumbnail.
            /// </summary>
            public void SetThumbnailSource(Stream stream)
            {
                thumbnail = new BitmapImage();
                thumbnail.SetSource(stream);
                thumbnailWidth = thumbnail.PixelWidth;
                thumbnailHeight = thumbnail.PixelHeight;
                OnPropertyChanged(new PropertyChangedEventArgs("ThumbnailWidth"));
                OnPropertyChanged(new PropertyChangedEventArgs("ThumbnailHeight"));
                OnPropertyChanged(new PropertyChangedEventArgs("Thumbnail"));
            }

            private bool isCutted = false;

            public bool IsCutted
            {
                get { return isCutted; }
                set
                {
                    isCutted = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("IsCutted"));
                }
            }

            private bool isInserted = false;

            public bool IsInserted
            {
                get { return isInserted; }
                set
                {
                    isInserted = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("IsInserted"));
                }
            }

            private bool isRescanned = false;

            public bool IsRescanned
            {
                get { return isRescanned; }
                set
                {
                    isRescanned = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("IsRescanned"));
                }
            }

            // Displayed parameters
            public BitmapImage Thumbnail
            {
                get { return thumbnail; }
            }

            public int ThumbnailWidth
            {
                get { return thumbnailWidth; }
            }

            public int ThumbnailHeight
            {
                get { return thumbnailHeight; }
            }

            /// <summary>
            /// DescriptionInitialized starts false in the constructor; these page properties are
            /// plain values that raise no change notification.
            /// </summary>
            public bool DescriptionInitialized { set; get; }
            public int Width { set; get; }
            public int Height { set; get; }
            public int XResolution { set; get; }
            public int YResolution { set; get; }
            public int ColorMode { set; get; }
            public string Source { set; get; }
        };

        /// <summary>
        /// Static model: every PageInfo, DocumentInfo and helper here reads these same two lists,
        /// so all of them see one shared set of documents and pages.
        /// </summary>
        static public List<DocumentInfo> Documents = new List<DocumentInfo>();
        static public List<PageInfo> Content = new List<PageInfo>();

        /// <summary>
        /// Linear search for the position in Documents, or -1 when no document has the ID; if IDs
        /// repeat, the first match wins.
        /// </summary>
        static public int FindDocumentByID(int id)
        {
            for (int i = 0; i < Documents.Count; i++)
                if (Documents[i].ID == id)
                    return i;
            return -1;
        }


        #region Pages
        static public int FindPageByID(int id)
        {
            for (int i = 0; i < Content.Count; i++)
                if (Content[i].ID == id)
                    return i;
            return -1;
        }

        /// <summary>
        /// Gives the page's zero-based position among the pages of docID in Content order, or -1.
        /// Example: with DocIDs 5, 7, 5, 5 and the target third in Content, only the 5s are
        /// counted, so the result is 1.
        /// </summary>
        static public int FindPageInDocumentIndex(int id, int docID)
        {
            int index = -1;
            for (int i = 0; i < Content.Count; i++)
                if (Content[i].DocID == docID)
                {
                    index++;
                    if (Content[i].ID == id)
                        return index;
                }
            return -1;
        }

        static public int CalcDocumentPageCount(int docID)
        {
            int result = 0;
            foreach (PageInfo page in Content)
            {
                if (page.DocID == docID)
                    result++;
            }
            return result;
        }

        /// <summary>
        /// Page IDs, not positions, in Content order; GetDocumentPageIndices below returns
        /// positions in Content instead.
        /// </summary>
        static public List<int> GetDocumentPages(int docID)
        {
            List<int> result = new List<int>();

            foreach (PageInfo page in Content)
                if (page.DocID == docID)
                    result.Add(page.ID);

            return result;
        }

        static public List<int> GetDocumentPageIndices(int docID)
        {
            List<int> result = new List<int>();

            for(int i=0; i<Content.Count; i++)
                if (Content[i].DocID == docID)
                    result.Add(i);

            return result;
        }

        /// <summary>
        /// Checks whether any document is selected
        /// </summary>
        static public bool HasSelectedDocuments()
        {
            for (int i = 0; i < Documents.Count; i++)
                if (Documents[i].IsHighlighted)
                    return true;
            return false;
        }

        /// <summary>
        /// Positions in Documents; GetSelectedDocumentIDs returns the document IDs of the same
        /// highlighted entries.
        /// </summary>
        static public List<int> GetSelectedDocumentIndices()
        {
            List<int> result = new List<int>();
            for (int i = 0; i < Documents.Count; i++)
                if (Documents[i].IsHighlighted)
                    result.Add(i);
            return result;
        }

        static public List<int> GetSelectedDocumentIDs()
        {
            List<int> result = new List<int>();
            for (int i = 0; i < Documents.Count; i++)
                if (Documents[i].IsHighlighted)
                    result.Add(Documents[i].ID);
            return result;
        }

        static private PageInfo focusedPage = null;

        /// <summary>
        /// Setting it refreshes IsFocused on every page, so at most one page shows focus. Null
        /// clears focus from all pages, and a page not in Content is stored but shown on none.
        /// </summary>
        static public PageInfo FocusedPage
        {
            get
            {
                return focusedPage;
            }
            set
            {
                focusedPage = value;
                foreach (PageInfo page in Content)
                    page.IsFocused = (page == focusedPage);
            }
        }

        /// <summary>
        /// Gets the indices of pages with contrast titles
        /// </summary>
        static public List<int> GetContrastPageIndices()
        {
            List<int> result = new List<int>();
            for (int i = 0; i < Content.Count; i++)
                if (Content[i].IsContrastTitle)
                    result.Add(i);
            return result;
        }

        static public bool HasSelectedPages()
        {
            for (int i = 0; i < Content.Count; i++)
                if (Content[i].IsSelected)
                    return true;
            return false;
        }

        /// <summary>
        /// Gets the Array of selected pages
        /// </summary>
        static public List<int> GetSelectedPageIndices()
        {
            List<int> result = new List<int>();
            for (int i = 0; i < Content.Count; i++)
                if (Content[i].IsSelected)
                    result.Add(i);
            return result;
        }

        static public List<int> GetSelectedPageIDs()
        {
            List<int> result = new List<int>();
            for (int i = 0; i < Content.Count; i++)
                if (Content[i].IsSelected)
                    result.Add(Content[i].ID);
            return result;
        }

        /// <summary>
        /// Start point of range selection, shared by all SelectPage calls.
        /// </summary>
        static private PageInfo anchorPage = null;

        static public void DeselectAll()
        {
            foreach (PageInfo page in Content)
                page.IsSelected = false;
        }

        /// <summary>
        /// By default the selection is cleared first. keepPrevSelected adds to the selection
        /// instead, groupSelection selects a range from the anchor, and skipSetAnchor leaves the
        /// anchor where it is.
        /// </summary>
        static public void SelectPage(PageInfo page, bool keepPrevSelected = false, bool groupSelection = false, bool skipSetAnchor = false)
        {
            if (!keepPrevSelected)
                DeselectAll();

            // The anchor moves to this page on an ordinary selection and stays put for group
            // selection or with skipSetAnchor. It is always set when there is none yet.
            if (((!groupSelection) && (!skipSetAnchor)) || (anchorPage == null))
                anchorPage = page;

            // A group selection that lands on the anchor itself, like any non-group call, selects
            // just the given page.
            if (groupSelection && (anchorPage != page))
            {
                // Group selection: select all pages between the anchor page and the given page
                bool select = false;
                // Walks Content once, selecting from whichever of anchor and page comes first
                // through whichever comes second, so direction does not matter. Example: anchor at
                // index 1 and page at index 4 selects 1 to 4, and the reverse click order selects
                // the same range.
                foreach (PageInfo p in Content)
                {
                    if (select)
                    {
                        p.IsSelected = true;
                        if ((p == page) || (p == anchorPage))
                            break;
                    }
                    else if ((p == page) || (p == anchorPage))
                    {
                        select = true;
                        p.IsSelected = true;
                    }
                }
            }
            else
                page.IsSelected = true;
        }

        /// <summary>
        /// A selection change stored by SetDelayedSelection and carried out later by
        /// ApplyDelayedSelection.
        /// </summary>
        private static PageInfo delayedPageToSelect = null;
        private static bool invertDelayedSelection = false;

        static public void SetDelayedSelection(PageInfo page, bool invert)
        {
            delayedPageToSelect = page;
            invertDelayedSelection = invert;
        }

        /// <summary>
        /// Does nothing when no page is pending. With leaveAllSelected the page is added to the
        /// current selection. Otherwise it is toggled when invert was requested, or becomes the
        /// only selected page.
        /// </summary>
        static public void ApplyDelayedSelection(bool leaveAllSelected)
        {
            if (delayedPageToSelect != null)
            {
                if (leaveAllSelected)
                    delayedPageToSelect.IsSelected = true;
                else
                {
                    if (invertDelayedSelection)
                        delayedPageToSelect.IsSelected = !delayedPageToSelect.IsSelected;
                    else
                        SelectPage(delayedPageToSelect);
                }

                // Clearing the stored page makes each delayed selection apply at most once.
                ResetDelayedSelection();
            }
        }

        static public void ResetDelayedSelection()
        {
            delayedPageToSelect = null;
        }

        /// <summary>
        /// Cut flags are independent of selection; ResetCuttedPages clears them on every page.
        /// </summary>
        static public bool HasCuttedPages()
        {
            for (int i = 0; i < Content.Count; i++)
                if (Content[i].IsCutted)
                    return true;
            return false;
        }

        static public List<int> GetCuttedPageIndices()
        {
            List<int> result = new List<int>();
            for (int i = 0; i < Content.Count; i++)
                if (Content[i].IsCutted)
                    result.Add(i);
            return result;
        }

        static public void ResetCuttedPages()
        {
            foreach (PageInfo page in Content)
                page.IsCutted = false;
        }
        #endregion


        #region Loaders

        /// <summary>
        /// Asks the page's script for the page's image and sets it as the page thumbnail; any
        /// exception goes to App.ShowLastScanPluginError instead of propagating.
        /// </summary>
        static public void LoadZoomedThumbnail(PageInfo page)
        {
            try
            {
                // The script returns numbers as double; this page number is then passed to every
                // later image call.
                double pageNumber = (double)((ScriptObject)HtmlPage.Window).Invoke("CurrentBatch_KeepPageByID", page.ID);

                // If the page has been deleted stop loading it
                if (pageNumber == -1)
                    return;

                // The image is read in chunks of 1048576 bytes, and chunkCount ends as the index
                // of the last chunk. For 2,500,000 bytes it is 2 and the last read is 402,848
                // bytes. For exactly 2,097,152 bytes it drops from 2 to 1, so no empty chunk is
                // requested. For 0 bytes it becomes -1 and nothing is read.
                int chunkSize = 1048576;
                int streamSize = (int)(double)((ScriptObject)HtmlPage.Window).Invoke("Page_GetImageStreamSize", pageNumber);
                int chunkCount = streamSize / chunkSize;
                if ((chunkSize > 0) && (streamSize % chunkSize == 0))
                    chunkCount--;

                // The MemoryStream wraps a buffer of exactly streamSize bytes, so the decoded
                // chunks together must not exceed that size.
                byte[] streamBuffer = new byte[streamSize];
                MemoryStream outputStream = new MemoryStream(streamBuffer);
                for (int i = 0; i <= chunkCount; i++)
                {
                    // Each request covers the byte range starting at i times chunkSize: a full
                    // chunk for every index before the last, and the remainder for the last. The
                    // result arrives as a base64 string.
                    string chunk = (string)((ScriptObject)HtmlPage.Window).Invoke("Page_GetImageStreamChunk", pageNumber, i * chunkSize, (i < chunkCount) ? chunkSize : streamSize - i * chunkSize);
                    byte[] buf = System.Convert.FromBase64String(chunk);
                    outputStream.Write(buf, 0, buf.Length);
                }

                // The stream is rewound after the writes so SetThumbnailSource reads it from the
                // start.
                outputStream.Position = 0;
                page.SetThumbnailSource(outputStream);
                
                // This cleanup and the release call run only after a successful load; an exception
                // jumps straight to the catch block.
                outputStream.Dispose();
                ((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }
        }

        #endregion
    }
}
