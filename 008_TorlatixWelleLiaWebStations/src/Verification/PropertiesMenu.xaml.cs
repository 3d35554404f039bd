/*
 * Drives a small context menu for either a whole document or a selection of pages, with a
 * Properties entry and, for pages only, a Group-into-section entry. The constructor decides once
 * whether grouping is allowed: the pages must all come from one document, be consecutive after
 * sorting, and share one initial section name. When the control is loaded, menuLoaded applies that
 * decision to the group button, and groupButtonClicked checks the same flag again before asking
 * the document to group the pages. The Properties entry opens a document or a page properties
 * child window, depending on _isDocument.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;

using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class PropertiesMenu : UserControl
    {
        private int _documentId;
        private int _pageId;
        private bool _isDocument;
        /// <summary>
        /// Set only in the constructor; menuLoaded and groupButtonClicked both read it.
        /// </summary>
        private bool _canGroup = false;

        /// <summary>
        /// Null when no pages were passed; otherwise a sorted copy, so sorting does not reorder the
        /// caller's collection.
        /// </summary>
        private List<PageControl> _pages;

        public PropertiesMenu(int documentId, int pageId, bool isDocument, ICollection<PageControl> pages = null)
        {
            InitializeComponent();
            this.Loaded += new RoutedEventHandler(menuLoaded);
            _documentId = documentId;
            _pageId = pageId;
            _isDocument = isDocument;
            if(pages != null)
            {
                _pages = pages.ToList();
                _pages.Sort(comparePages);
            }
            // Grouping is considered only for page menus, only when the application allows layout
            // changes, and only when there is at least one page; a single page passes the loop and
            // can be grouped.
            if(!_isDocument && App.CanModifyDocumentLayout && _pages != null && _pages.Count > 0)
            {
                _canGroup = true;
                // -1 marks that no page has been visited yet, because real indexes in the document
                // start at 0 or above.
                int prevIndexInDocument = -1;
                String prevSectionName = "";
                foreach(PageControl page in _pages)
                {
                    // Compares by reference with the first page's document, so pages from two
                    // documents never group.
                    if(page.Document != _pages.First().Document)
                    {
                        _canGroup = false;
                        break;
                    }
                    if (prevIndexInDocument >= 0) //not first page in list
                    {
                        // For example, indexes 3, 4, 5 in section "A" keep _canGroup true, while
                        // 3, 5 or a switch from "A" to "B" clears it.
                        if (page.IndexInDocument != prevIndexInDocument + 1 || page.InitialSectionName != prevSectionName) //to group we need consecutive pages with common section
                        {
                            _canGroup = false;
                            break;
                        }
                    }
                    prevIndexInDocument = page.IndexInDocument;
                    prevSectionName = page.InitialSectionName;
                }
            }
        }

        /// <summary>
        /// Orders pages by ascending IndexInDocument; List.Sort is not stable, so pages with equal
        /// indexes may end up in any order.
        /// </summary>
        public static int comparePages(PageControl page1, PageControl page2)
        {
            if(page1.IndexInDocument == page2.IndexInDocument)
                return 0;
            if(page1.IndexInDocument < page2.IndexInDocument)
                return -1;
            return 1;
        }

        /// <summary>
        /// Runs on Loaded, after the named elements exist; a document menu hides the group button
        /// and stops before any handlers are attached.
        /// </summary>
        private void menuLoaded(object sender, RoutedEventArgs e)
        {
            PropertiesTextBlock.Foreground = App.GetXamlBrush("EnabledMenuItem");
            if (_isDocument)
            {
                GroupIntoSectionButton.Visibility = Visibility.Collapsed;
                return;
            }

            if(_canGroup)
            {
                GroupIntoSectionTextBlock.Foreground = App.GetXamlBrush("EnabledMenuItem");
                // The hover and click handlers are attached only when grouping is allowed, so a
                // disabled entry shows the disabled brush and does nothing when clicked.
                GroupIntoSectionButton.MouseEnter += new MouseEventHandler(mouseEntered);
                GroupIntoSectionButton.MouseLeave += new MouseEventHandler(mouseLeft);
                GroupIntoSectionButton.Click += new RoutedEventHandler(groupButtonClicked);
            }
            else
            {
                GroupIntoSectionTextBlock.Foreground = App.GetXamlBrush("DisabledMenuItem");
            }
        }

        private void mouseEntered(object sender, MouseEventArgs e)
        {
            HyperlinkButton button = sender as HyperlinkButton;
            button.Background = App.GetXamlBrush("SettingsButtonBrush");
        }

        private void mouseLeft(object sender, MouseEventArgs e)
        {
            HyperlinkButton button = sender as HyperlinkButton;
            button.Background = ColorTools.TransparentBrush;
        }

        private void groupButtonClicked(object sender, RoutedEventArgs e)
        {
            // Checks the flag again before acting, so a click that reaches this handler while
            // _canGroup is false does nothing.
            if (_canGroup)
                _pages.First().Document.GroupPagesIntoSection(_pages);
        }

        private void propertiesButtonClicked(object sender, RoutedEventArgs e)
        {
            if(_isDocument)
            {
                DocumentPropertiesChildWindow documentProperties = new DocumentPropertiesChildWindow(_documentId);
                documentProperties.Show();
            }
            else
            {
                PagePropertiesChildWindow pageProperties = new PagePropertiesChildWindow(_documentId, _pageId);
                pageProperties.Show();
            }
        }
    }
}
