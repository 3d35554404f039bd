/*
 * Keyboard combinations, one value each; modifier variants such as CtrlLeft and ShiftLeft are
 * separate members, not flag combinations.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public enum Shortcut
	{
		CtrlA,
		Backspace,
		CtrlAltC,
		Delete,
		Down,
		CtrlDown,
		ShiftDown,
		Home,
		ShiftHome,
		End,
		ShiftEnd,
		Enter,
		CtrlEnter,
		ShiftEnter,
		CtrlAltF,
		F2,
		CtrlAltI,
		Insert,
		Left,
		CtrlLeft,
		ShiftLeft,
		PageDown,
		PageUp,
		Right,
		ShiftRight,
		CtrlRight,
		Space,
		CtrlAltT,
		Up,
		CtrlUp,
		ShiftUp
	}
}
