using System;
using System.Windows;
using System.Windows.Controls;


namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Диалог ввода строки (например, комментария).
	/// </summary>
	public partial class EnterNameDialog : ChildWindow
	{
		/// <summary>
		/// Создать диалог.
		/// </summary>
		/// <param name="prompt"> Подпись поля ввода. </param>
		/// <param name="initialName"> Текст для поля ввода. </param>
		public EnterNameDialog( string prompt, string initialName )
		{
			InitializeComponent();

			this.PromptText.Text = prompt;
			this.PromptText.Loaded += new RoutedEventHandler( this.promptTextLoaded );

			this.NameBox.Text = initialName;
			this.NameBox.TextChanged += new TextChangedEventHandler( this.nameChanged );
			// Setting Text above raises no TextChanged because the handler is attached only
			// afterwards, so the button state is set here by hand. With a blank initial text OK
			// starts disabled.
			this.nameChanged( this, null );
		}

		/// <summary>
		/// Создать диалог для запроса комментария.
		/// </summary>
		public EnterNameDialog()
			: this( StrRes.PromptComment, string.Empty )
		{
		}

        
        /// <summary>
        /// Результат.
        /// </summary>
        public string Name
        {
            get
            {
                // Returns the text as typed, untrimmed.
                return this.NameBox.Text;
            }
        }

        #region Event handlers

        /// <summary>
        /// Сделать поле ввода активным, когда оно появится.
        /// </summary>
        private void promptTextLoaded( object sender, RoutedEventArgs e )
        {
            // The window takes focus first so that the text box focus lands inside the shown
            // dialog.
            this.Focus();
            this.NameBox.Focus();
        }

        /// <summary>
        /// Изменение текста.
        /// </summary>
        private void nameChanged( object sender, TextChangedEventArgs e )
        {
            // Text made only of spaces or tabs counts as blank, so OK stays disabled.
            this.OkButton.IsEnabled = !String.IsNullOrWhiteSpace( this.NameBox.Text );
        }

        /// <summary>
        /// Подтверждение ввода.
        /// </summary>
        private void okButtonClicked( object sender, RoutedEventArgs e )
        {
            // Setting DialogResult closes the window; callers read Name only after a true result.
            this.DialogResult = true;
        }

        /// <summary>
        /// Отмена ввода.
        /// </summary>
        private void cancelButtonClicked( object sender, RoutedEventArgs e )
        {
            this.DialogResult = false;
        }

        #endregion Event handlers
	}
}
