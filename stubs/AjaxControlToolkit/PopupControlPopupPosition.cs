// Stand-in for the AJAX Control Toolkit (not served by a package registry): where a
// PopupControlExtender places its popup beside the target control.
namespace AjaxControlToolkit
{
    public enum PopupControlPopupPosition
    {
        Center = 0,
        Top = 1,
        Left = 2,
        Bottom = 3,
        Right = 4
    }
}
