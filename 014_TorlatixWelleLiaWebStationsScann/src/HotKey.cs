/*
 * Ties one key-and-modifier combination to a handler and a display prompt. The combination comes
 * either from a `Shortcut` value, mapped through a switch, or from an explicit key, modifiers and
 * prompt. The prompt is written to an optional `TextBlock`. The caller passes each key press to
 * `OnKeyEvent`, which runs the handler only on an exact match and reports whether it did, so a
 * caller checking several hotkeys can stop at the first hit. Key, modifiers and prompt are set
 * only during construction.
 */
using System;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public class HotKey
	{
		/// <summary>
		/// Key, modifiers and prompt are assigned only through `initKeysAndPrompt` from a
		/// constructor and are read-only afterwards.
		/// </summary>
		private Key _key;
		public Key Key { get { return _key; } }
		private ModifierKeys _modifiers;
		public ModifierKeys Modifiers { get { return _modifiers; } }
		private string _prompt;
		public string Prompt { get { return _prompt; } }

		/// <summary>
		/// Kept only so the prompt can be written to it; null is allowed.
		/// </summary>
		private TextBlock _textBlock;

		/// <summary>
		/// Required: both constructors assert that it is not null.
		/// </summary>
		private EventHandler _handler;

		/// <summary>
		/// The order matters: `showPrompt` reads `_prompt`, so the key and prompt must be
		/// initialised first.
		/// </summary>
		public HotKey( Shortcut shortcut, TextBlock textBlock, EventHandler handler )
		{
			Tools.ArgumentAssert( handler != null );
			_handler = handler;
			initShortcut( shortcut );
			showPrompt( textBlock );
		}

		/// <summary>
		/// Used for combinations that have no `Shortcut` value; the caller supplies its own prompt
		/// text.
		/// </summary>
		public HotKey( Key key, ModifierKeys modifiers, string prompt, TextBlock textBlock, EventHandler handler )
		{
			Tools.ArgumentAssert( handler != null );
			_handler = handler;
			initKeysAndPrompt( key, modifiers, prompt );
			showPrompt( textBlock );
		}

		/// <summary>
		/// Modifiers must match exactly, not as a subset. A Ctrl+S hotkey ignores Ctrl+Alt+S, and a
		/// plain Down hotkey ignores Shift+Down. The handler receives this `HotKey` as sender.
		/// </summary>
		public bool OnKeyEvent( Key pressedKey, ModifierKeys pressedModifiers )
		{
			if ( _key == pressedKey && _modifiers == pressedModifiers )
			{
				_handler( this, EventArgs.Empty );
				return true;
			}
			else
			{
				return false;
			}
		}

		private void initShortcut( Shortcut shortcut )
		{
			// Each `Shortcut` maps to a key, a modifier set and a prompt string. Single keys go
			// through `initKeyAndPrompt` with no modifiers, and Ctrl+Alt combinations combine both
			// flags with bitwise OR.
			switch ( shortcut )
			{
				case Shortcut.CtrlA:
					initKeysAndPrompt( Key.A, ModifierKeys.Control, StringRes.CtrlAHotKey );
					break;
				case Shortcut.CtrlAltS:
					// `Control | Alt` is one flag value, so this hotkey fires only when both are
					// held and Shift is not.
					initKeysAndPrompt( Key.S, ModifierKeys.Control | ModifierKeys.Alt, StringRes.CtrlAltSHotKey );
					break;
				case Shortcut.CtrlAltO:
					initKeysAndPrompt( Key.O, ModifierKeys.Control | ModifierKeys.Alt, StringRes.CtrlAltOHotKey );
					break;
				case Shortcut.CtrlAltU:
					initKeysAndPrompt( Key.U, ModifierKeys.Control | ModifierKeys.Alt, StringRes.CtrlAltUHotKey );
					break;
				case Shortcut.Backspace:
					initKeyAndPrompt( Key.Back, StringRes.BackspaceHotKey );
					break;
				case Shortcut.Delete:
					initKeyAndPrompt( Key.Delete, StringRes.DeleteHotKey );
					break;
				case Shortcut.Down:
					initKeyAndPrompt( Key.Down, StringRes.DownHotKey );
					break;
				case Shortcut.CtrlDown:
					initKeysAndPrompt( Key.Down, ModifierKeys.Control, StringRes.CtrlDownHotKey );
					break;
				case Shortcut.ShiftDown:
					initKeysAndPrompt( Key.Down, ModifierKeys.Shift, StringRes.ShiftDownHotKey );
					break;
				case Shortcut.Home:
					initKeyAndPrompt( Key.Home, StringRes.HomeHotKey );
					break;
				case Shortcut.ShiftHome:
					initKeysAndPrompt( Key.Home, ModifierKeys.Shift, StringRes.ShiftHomeHotKey );
					break;
				case Shortcut.End:
					initKeyAndPrompt( Key.End, StringRes.EndHotKey );
					break;
				case Shortcut.ShiftEnd:
					initKeysAndPrompt( Key.End, ModifierKeys.Shift, StringRes.ShiftEndHotKey );
					break;
				case Shortcut.Enter:
					initKeyAndPrompt( Key.Enter, StringRes.EnterHotKey );
					break;
				case Shortcut.CtrlEnter:
					initKeysAndPrompt( Key.Enter, ModifierKeys.Control, StringRes.CtrlEnterHotKey );
					break;
				case Shortcut.ShiftEnter:
					initKeysAndPrompt( Key.Enter, ModifierKeys.Shift, StringRes.ShiftEnterHotKey );
					break;
				case Shortcut.CtrlAltF:
					initKeysAndPrompt( Key.F, ModifierKeys.Control | ModifierKeys.Alt, StringRes.CtrlAltFHotKey );
					break;
				case Shortcut.F2:
					initKeyAndPrompt( Key.F2, StringRes.F2HotKey );
					break;
				case Shortcut.CtrlAltI:
					initKeysAndPrompt( Key.I, ModifierKeys.Control | ModifierKeys.Alt, StringRes.CtrlAltIHotKey );
					break;
				case Shortcut.Insert:
					initKeyAndPrompt( Key.Insert, StringRes.InsertHotKey );
					break;
				case Shortcut.Left:
					initKeyAndPrompt( Key.Left, StringRes.LeftHotKey );
					break;
				case Shortcut.CtrlLeft:
					initKeysAndPrompt( Key.Left, ModifierKeys.Control, StringRes.CtrlLeftHotKey );
					break;
				case Shortcut.ShiftLeft:
					initKeysAndPrompt( Key.Left, ModifierKeys.Shift, StringRes.ShiftLeftHotKey );
					break;
				case Shortcut.PageDown:
					initKeyAndPrompt( Key.PageDown, StringRes.PageDownHotKey );
					break;
				case Shortcut.PageUp:
					initKeyAndPrompt( Key.PageUp, StringRes.PageUpHotKey );
					break;
				case Shortcut.Right:
					initKeyAndPrompt( Key.Right, StringRes.RightHotKey );
					break;
				case Shortcut.CtrlRight:
					initKeysAndPrompt( Key.Right, ModifierKeys.Control, StringRes.CtrlRightHotKey );
					break;
				case Shortcut.ShiftRight:
					initKeysAndPrompt( Key.Right, ModifierKeys.Shift, StringRes.ShiftRightHotKey );
					break;
				case Shortcut.Space:
					initKeyAndPrompt( Key.Space, StringRes.SpaceHotKey );
					break;
				case Shortcut.CtrlAltT:
					initKeysAndPrompt( Key.T, ModifierKeys.Control | ModifierKeys.Alt, StringRes.CtrlAltTHotKey );
					break;
				case Shortcut.Up:
					initKeyAndPrompt( Key.Up, StringRes.UpHotKey );
					break;
				case Shortcut.CtrlUp:
					initKeysAndPrompt( Key.Up, ModifierKeys.Control, StringRes.CtrlUpHotKey );
					break;
				case Shortcut.ShiftUp:
					initKeysAndPrompt( Key.Up, ModifierKeys.Shift, StringRes.ShiftUpHotKey );
					break;
				default:
					// A `Shortcut` value not listed above reaches this assertion with false.
					Tools.ArgumentAssert( false );
					break;
			}
		}

		/// <summary>
		/// The only place the key, modifiers and prompt are assigned.
		/// </summary>
		private void initKeysAndPrompt( Key key, ModifierKeys modifiers, string prompt )
		{
			_key = key;
			_modifiers = modifiers;
			_prompt = prompt;
		}

		private void initKeyAndPrompt( Key key, string prompt )
		{
			// With `ModifierKeys.None` the hotkey matches only when no modifier is held.
			initKeysAndPrompt( key, ModifierKeys.None, prompt );
		}

		private void showPrompt( TextBlock textBlock )
		{
			_textBlock = textBlock;
			// Without a `TextBlock`, the prompt is still available through the `Prompt` property.
			if ( _textBlock != null )
			{
				_textBlock.Text = _prompt;
			}
		}
	}
}
