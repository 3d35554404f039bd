/*
 * Lets the user pick one of three statuses (Valid, Exception or Rejected) and a reason, then
 * writes both into two document text fields as one undoable step. The constructor first reads the
 * template's invoice settings into three StatusDescription entries. Each entry holds whether a
 * free-text reason is allowed and the list of preset reasons. statusButton_Checked indexes those
 * entries by the sender's Tag, so they must be filled before any status button is checked.
 * Choosing a preset reason copies it into the reason box, and OK is enabled only while that box is
 * non-blank.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class ChangeStatusDialog
	{
		/// <summary>
		/// Preselects the radio button whose caption equals the field's current text; if no caption
		/// matches, no status starts checked.
		/// </summary>
		public ChangeStatusDialog( DocumentTextField _statusField, DocumentTextField _reasonField )
		{
			statusField = _statusField;
			reasonField = _reasonField;

			initStatusDescs();

			InitializeComponent();

			if( (String)ValidButton.Content == statusField.Text )
				ValidButton.IsChecked = true;
			else if( (String)ExceptionButton.Content == statusField.Text )
				ExceptionButton.IsChecked = true;
			else if( (String)RejectedButton.Content == statusField.Text )
				RejectedButton.IsChecked = true;
		}

		/// <summary>
		/// Always creates exactly three entries in the fixed order Valid, Exception, Rejected, so
		/// findDescription's indexes hold even when the settings are missing. Entries with no
		/// settings keep the defaults: custom reasons allowed, no preset reasons.
		/// </summary>
		private void initStatusDescs()
		{
			statusDescs.Add( new StatusDescription() );
			statusDescs.Add( new StatusDescription() );
			statusDescs.Add( new StatusDescription() );

			XDocument doc = App.DocumentEditor.Document.Template.InvoiceSettings;

			if( doc == null || doc.Elements().Count() == 0 )
				return;

			// Only children of the root element are searched.
			foreach( XElement e in doc.Elements().First().Elements() )
			{
				if( e.Name.LocalName != "DocumentStatus" )
					continue;

				foreach( XElement i in e.Elements() )
				{
					if( i.Name.LocalName == "StatusValues" )
					{
						foreach( XElement s in i.Elements() )
						{
							if( s.Name.LocalName != "StatusValue" )
								continue;

							string name = s.Attribute( "Name" ).Value;
							StatusDescription desc = findDescription( name );

							if( desc == null )
								continue;

							foreach( XElement s2 in s.Elements() )
							{
								if( s2.Name.LocalName == "IsCustomReasonAllowed" )
								{
									desc.IsCustomReasonAllowed = bool.Parse( s2.Value );
									// Only the first IsCustomReasonAllowed child of a status is
									// read.
									break;
								}
							}
						}
					}
					else if( i.Name.LocalName == "StatusReasons" )
					{
						foreach( XElement r in i.Elements() )
						{
							if( r.Name.LocalName != "StatusReason" )
								continue;

							XElement si = null;
							XElement sd = null;

							// If a reason has several StatusValue or Description children, the
							// last of each wins.
							foreach( XElement r2 in r.Elements() )
							{
								if( r2.Name.LocalName == "StatusValue" )
									si = r2;
								else if( r2.Name.LocalName == "Description" )
									sd = r2;
							}

							// Reasons lacking either the status link or the text are skipped.
							if( si == null || sd == null )
								continue;

							string statusName = si.Attribute( "Name" ).Value;
							StatusDescription desc = findDescription( statusName );

							if( desc == null )
								continue;

							desc.Reasons.Add( sd.Value );
						}
					}
				}

				// Stops after the first DocumentStatus element, so any later one is ignored.
				break;
			}
		}

		/// <summary>
		/// Maps a status name to its fixed slot; unknown names return null, and the callers skip
		/// those entries.
		/// </summary>
		private StatusDescription findDescription( string name )
		{
			if( name == "Valid" )
				return statusDescs[ 0 ];

			if( name == "Exception" )
				return statusDescs[ 1 ];

			if( name == "Rejected" )
				return statusDescs[ 2 ];

			return null;
		}

		private void reasonChanged( object sender, TextChangedEventArgs e )
		{
			// A blank reason such as "   " disables OK.
			OkButton.IsEnabled = !String.IsNullOrWhiteSpace( ReasonBox.Text );
		}

		private void okButtonClicked( object sender, RoutedEventArgs e )
		{
			// Both edits are grouped so that a single undo reverts status and reason together.
			List<IUndoableOperation> operations = new List<IUndoableOperation>();

			// If no button is checked, the status field is set to an empty string.
			string status = "";

			if( ValidButton.IsChecked.GetValueOrDefault() )
				status = (String)ValidButton.Content;
			else if( ExceptionButton.IsChecked.GetValueOrDefault() )
				status = (String)ExceptionButton.Content;
			else if( RejectedButton.IsChecked.GetValueOrDefault() )
				status = (String)RejectedButton.Content;

			// Passes one false flag per character of the new text.
			IUndoableOperation op = statusField.SetText( status, Enumerable.Repeat( false, status.Length ).ToArray(), true, false );

			if( op != null )
				operations.Add( op );

			string reason = ReasonBox.Text;
			op = reasonField.SetText( reason, Enumerable.Repeat( false, reason.Length ).ToArray(), true, false );

			if( op != null )
				operations.Add( op );

			// Nothing is pushed to the undo stack when both SetText calls returned null.
			if( operations.Count > 0 )
				App.DocumentEditor.UndoableOperations.AddOperation( new UndoableOperationGroup( operations.ToArray() ) );

			DialogResult = true;
		}

		private void cancelButtonClicked( object sender, RoutedEventArgs e )
		{
			DialogResult = false;
		}

		private void statusButton_Checked( object sender, RoutedEventArgs e )
		{
			// The Tag holds the index as text; for example, "2" selects statusDescs[2], the
			// Rejected slot.
			int statusIndex = int.Parse( (String)( (RadioButton)sender ).Tag );

			// Switching status discards the current reason, leaving it blank until a new one is
			// chosen or typed.
			ReasonBox.Text = "";
			ReasonBox.IsReadOnly = !statusDescs[ statusIndex ].IsCustomReasonAllowed;

			ReasonsList.Items.Clear();

			foreach( string s in statusDescs[ statusIndex ].Reasons )
			{
				ListBoxItem item = new ListBoxItem();
				item.Content = s;
				ReasonsList.Items.Add( item );
			}
		}

		private void reasonsList_SelectionChanged( object sender, SelectionChangedEventArgs e )
		{
			// A null selection, as after Items.Clear, is ignored. A preset is copied even into a
			// read-only box.
			if( ReasonsList.SelectedItem != null )
				ReasonBox.Text = (String)( (ListBoxItem)ReasonsList.SelectedItem ).Content;
		}

		private DocumentTextField statusField;
		private DocumentTextField reasonField;

		private List<StatusDescription> statusDescs = new List<StatusDescription>();
	}

	/// <summary>
	/// Per-status settings filled from the invoice settings.
	/// </summary>
	internal class StatusDescription
	{
		public bool IsCustomReasonAllowed = true;
		public List<string> Reasons = new List<string>();
	}
}
