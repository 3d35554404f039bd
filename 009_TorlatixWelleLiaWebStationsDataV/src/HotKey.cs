/*
 * Binds one key plus an exact modifier set to an EventHandler and a display prompt. The first
 * constructor fills key, modifiers and prompt from the predefined Shortcut values in initShortcut.
 * The second takes them directly. Both then write the prompt once into an optional TextBlock.
 * Callers feed every key press to OnKeyEvent, which calls the handler and returns true only on an
 * exact match, so a caller can stop testing other hot keys after the first hit.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
namespace Torlatix.WelleLia.WebStations.DataVerification {

    /// <summary>
    /// An instance of this class defines a hot key.
    /// To change the key combination edit code in initShortcut() method according to Key and ModifierKeys enumerations
    /// To handle events provide a callback of type EventHandler to the constructor 
    /// </summary>
    public class HotKey {

        /// <summary>
        /// Defines a shortcut key combination
        /// </summary>
        public HotKey(Shortcut shortcut, TextBlock textBlock, EventHandler handler) {
            // The handler is required, while the TextBlock may be null.
            Assertions.ArgumentNotNull(handler != null);
            _handler = handler;
            // initShortcut must run before showPrompt, because showPrompt reads _prompt. Reversing
            // the order would display an empty prompt.
            initShortcut(shortcut);
            showPrompt(textBlock);
        }

        /// <summary>
        /// Defines a custom key combination
        /// </summary>
        public HotKey(Key key, ModifierKeys modifiers, string prompt, TextBlock textBlock, EventHandler handler) {
            Assertions.ArgumentNotNull(handler != null);
            _handler = handler;
            // Here the prompt comes from the caller and is shown unchanged.
            initKeysAndPrompt(key, modifiers, prompt);
            showPrompt(textBlock);
        }

        /// <summary>
        /// Direct access to the hot key
        /// </summary>
        public Key Key {
            get { return _key; }
        }

        /// <summary>
        /// Direct access to the modifier
        /// </summary>
        public ModifierKeys Modifiers {
            get { return _modifiers; }
        }

        /// <summary>
        /// Returns the string which should be displayed in the UI
        /// </summary>
        public string Prompt {
            get { return _prompt; }
        }

        /// <summary>
        /// Should be called every key pressing to determine if the hotkey is pressed.
        /// </summary>
        /// <param name="pressedKey">The key pressed</param>
        /// <param name="pressedModifiers">The modifiers pressed</param>
        public bool OnKeyEvent(Key pressedKey, ModifierKeys pressedModifiers) {
            // Modifiers are compared for exact equality, not containment. CtrlAltC needs
            // Control|Alt, so Ctrl+C alone does not match, and Ctrl+Shift+A does not match CtrlA.
            // When there is no match, the handler is not called and false is returned.
            if ((_key == pressedKey) && (_modifiers == pressedModifiers)) {
                // The handler runs synchronously, with this HotKey as sender, before true is
                // returned.
                _handler(this, EventArgs.Empty);
                return true;
            }
            return false;
        }

        private void initShortcut(Shortcut shortcut) {
            // Each case sets key, modifiers and localized prompt together. Single-key shortcuts go
            // through initKeyAndPrompt, which fixes the modifiers to None. Adding a Shortcut value
            // requires a case here, or it falls to the default branch.
            switch (shortcut) {
                case Shortcut.CtrlA:
                    initKeysAndPrompt(Key.A, ModifierKeys.Control, Resources.StringRes.CtrlAHotKey); break;
                case Shortcut.Backspace:
                    initKeyAndPrompt(Key.Back, Resources.StringRes.BackspaceHotKey); break;
                case Shortcut.CtrlAltC:
                    initKeysAndPrompt(Key.C, ModifierKeys.Control | ModifierKeys.Alt, Resources.StringRes.CtrlAltCHotKey); break;
                case Shortcut.Delete:
                    initKeyAndPrompt(Key.Delete, Resources.StringRes.DeleteHotKey); break;
                case Shortcut.Down:
                    initKeyAndPrompt(Key.Down, Resources.StringRes.DownHotKey); break;
                case Shortcut.CtrlDown:
                    initKeysAndPrompt(Key.Down, ModifierKeys.Control, Resources.StringRes.CtrlDownHotKey); break;
                case Shortcut.ShiftDown:
                    initKeysAndPrompt(Key.Down, ModifierKeys.Shift, Resources.StringRes.ShiftDownHotKey); break;
                case Shortcut.Home:
                    initKeyAndPrompt(Key.Home, Resources.StringRes.HomeHotKey); break;
                case Shortcut.ShiftHome:
                    initKeysAndPrompt(Key.Home, ModifierKeys.Shift, Resources.StringRes.ShiftHomeHotKey); break;
                case Shortcut.End:
                    initKeyAndPrompt(Key.End, Resources.StringRes.EndHotKey); break;
                case Shortcut.ShiftEnd:
                    initKeysAndPrompt(Key.End, ModifierKeys.Shift, Resources.StringRes.ShiftEndHotKey); break;
                case Shortcut.Enter:
                    initKeyAndPrompt(Key.Enter, Resources.StringRes.EnterHotKey); break;
                case Shortcut.CtrlEnter:
                    initKeysAndPrompt(Key.Enter, ModifierKeys.Control, Resources.StringRes.CtrlEnterHotKey); break;
                case Shortcut.ShiftEnter:
                    initKeysAndPrompt(Key.Enter, ModifierKeys.Shift, Resources.StringRes.ShiftEnterHotKey); break;
                case Shortcut.CtrlAltF:
                    initKeysAndPrompt(Key.F, ModifierKeys.Control | ModifierKeys.Alt, Resources.StringRes.CtrlAltFHotKey); break;
                case Shortcut.F2:
                    initKeyAndPrompt(Key.F2, Resources.StringRes.F2HotKey); break;
                case Shortcut.CtrlAltI:
                    initKeysAndPrompt(Key.I, ModifierKeys.Control | ModifierKeys.Alt, Resources.StringRes.CtrlAltIHotKey); break;
                case Shortcut.Insert:
                    initKeyAndPrompt(Key.Insert, Resources.StringRes.InsertHotKey); break;
                case Shortcut.Left:
                    initKeyAndPrompt(Key.Left, Resources.StringRes.LeftHotKey); break;
                case Shortcut.CtrlLeft:
                    initKeysAndPrompt(Key.Left, ModifierKeys.Control, Resources.StringRes.CtrlLeftHotKey); break;
                case Shortcut.ShiftLeft:
                    initKeysAndPrompt(Key.Left, ModifierKeys.Shift, Resources.StringRes.ShiftLeftHotKey); break;
                case Shortcut.PageDown:
                    initKeyAndPrompt(Key.PageDown, Resources.StringRes.PageDownHotKey); break;
                case Shortcut.PageUp:
                    initKeyAndPrompt(Key.PageUp, Resources.StringRes.PageUpHotKey); break;
                case Shortcut.Right:
                    initKeyAndPrompt(Key.Right, Resources.StringRes.RightHotKey); break;
                case Shortcut.CtrlRight:
                    initKeysAndPrompt(Key.Right, ModifierKeys.Control, Resources.StringRes.CtrlRightHotKey); break;
                case Shortcut.ShiftRight:
                    initKeysAndPrompt(Key.Right, ModifierKeys.Shift, Resources.StringRes.ShiftRightHotKey); break;
                case Shortcut.Space:
                    initKeyAndPrompt(Key.Space, Resources.StringRes.SpaceHotKey); break;
                case Shortcut.CtrlAltT:
                    initKeysAndPrompt(Key.T, ModifierKeys.Control | ModifierKeys.Alt, Resources.StringRes.CtrlAltTHotKey); break;
                case Shortcut.Up:
                    initKeyAndPrompt(Key.Up, Resources.StringRes.UpHotKey); break;
                case Shortcut.CtrlUp:
                    initKeysAndPrompt(Key.Up, ModifierKeys.Control, Resources.StringRes.CtrlUpHotKey); break;
                case Shortcut.ShiftUp:
                    initKeysAndPrompt(Key.Up, ModifierKeys.Shift, Resources.StringRes.ShiftUpHotKey); break;
                default:
                    // An unlisted Shortcut value is reported through Assertions.ArgumentValid, and
                    // _key, _modifiers and _prompt keep their default values.
                    Assertions.ArgumentValid(false);
                    break;
            }
        }

        void initKeysAndPrompt(Key key, ModifierKeys modifiers, string prompt) {
            _key = key;
            _modifiers = modifiers;
            _prompt = prompt;
        }

        /// <summary>
        /// Plain keys need ModifierKeys.None, so they match only when no modifier is held.
        /// </summary>
        void initKeyAndPrompt(Key key, String prompt) {
            initKeysAndPrompt(key, ModifierKeys.None, prompt);
        }

        /// <summary>
        /// The prompt is written once at construction. Later changes to the TextBlock's text are
        /// not corrected here.
        /// </summary>
        void showPrompt(TextBlock textBlock) {
            _textBlock = textBlock;
            if (_textBlock != null) {
                _textBlock.Text = _prompt;
            }
        }

        Key _key;
        ModifierKeys _modifiers;
        string _prompt;
        TextBlock _textBlock;
        EventHandler _handler;
    }
}
