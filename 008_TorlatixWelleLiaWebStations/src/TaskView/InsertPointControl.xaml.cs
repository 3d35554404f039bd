/*
 * A two-border marker tied to one side of a page. Initialize binds it to its page and side after
 * construction. IsActive switches both borders between the active and inactive resource brushes.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.TaskView {
	using Torlatix.WelleLia.WebStations.Verification;

	public partial class InsertPointControl : UserControl {
		private PageControl _page;
		private bool _isRight;
		private bool _isActive;

		public InsertPointControl() {
			InitializeComponent();
			// Brush resources are looked up only outside the designer. Starting inactive matches
			// the default false of the active flag.
			if(App.IsNotDesigner()) {
				LeftBorder.BorderBrush = App.GetXamlBrush("InactiveInsertPointBrush");
				RightBorder.BorderBrush = App.GetXamlBrush("InactiveInsertPointBrush");
			}
		}

		public PageControl Page {
			get {
				return _page;
			}
		}

		public bool IsRight {
			get {
				return _isRight;
			}
		}

		public bool IsActive {
			get {
				return _isActive;
			}
			set {
				// The brushes are fetched again only when the value really changes.
				if (_isActive != value) {
					_isActive = value;
					LeftBorder.BorderBrush = App.GetXamlBrush(_isActive ? "ActiveInsertPointBrush" : "InactiveInsertPointBrush");
					RightBorder.BorderBrush = App.GetXamlBrush(_isActive ? "ActiveInsertPointBrush" : "InactiveInsertPointBrush");
				}
			}
		}

		public void Initialize(PageControl page, bool isRight) {
			_page = page;
			_isRight = isRight;
		}
	}
}
