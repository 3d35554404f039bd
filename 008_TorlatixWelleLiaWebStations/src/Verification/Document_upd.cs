/*
 * Holds three small verification types. An undo entry restores the active region in a region view
 * when undone. A font description reads a name, a size and style flags from XML, either directly
 * from an element or from a template's default style. A purchase-order line item carries the text
 * values shown in the PO items grid.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Browser;
    using Extensions;
    using Microsoft.Win32;
    using Resources;

    /// <summary>
    /// Both change lists are reported as empty, and each property read creates a new zero-length
    /// array.
    /// </summary>
    public class DeactivateRegionOperation : IUndoableOperation
    {
        private RegionView _regionView;
        private IRegionBorder _activeRegion;

        public IEnumerable<DocumentField> ChangedFields
        {
            get
            {
                return new DocumentField[0];
            }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get
            {
                return new IRegionBorder[0];
            }
        }

        public DeactivateRegionOperation(RegionView regionView, IRegionBorder activeRegion)
        {
            Assertions.ArgumentNotNull(regionView != null);
            _regionView = regionView;

            Assertions.ArgumentNotNull(activeRegion != null);
            _activeRegion = activeRegion;
        }

        /// <summary>
        /// Looks up the region that the view currently holds for the stored border, and makes it
        /// active again.
        /// </summary>
        public void Undo()
        {
            _regionView.ActiveRegion = _regionView.FindCurrentFieldRegion(_activeRegion);
        }

        public void Redo()
        {
        }
    }

    public class ControlFontDesc
    {
        public readonly string Name;
        public readonly int Size;
        public readonly bool IsBold;
        public readonly bool IsItalic;
        public readonly bool IsUnderline;

        /// <summary>
        /// In template mode only the first DefaultStyle child is searched, and within it only the
        /// first Font element, or StaticFont when forStatic is set. If neither is found, the name
        /// stays empty and the size and flags stay zero.
        /// </summary>
        public ControlFontDesc(System.Xml.Linq.XElement item, bool forTemplate = false, bool forStatic = false)
        {
            Name = "";
            Size = 0;
            int flags = 0;
            if (forTemplate)
            {
                foreach (System.Xml.Linq.XElement xElement in item.SafeChildren())
                {
                    if (xElement.Name.LocalName == "DefaultStyle")
                    {
                        foreach (System.Xml.Linq.XElement xElement1 in xElement.SafeChildren())
                        {
                            if (xElement1.Name.LocalName == (forStatic ? "StaticFont" : "Font"))
                            {
                                Name = xElement1.SafeKeyValue("FontName");
                                Size = xElement1.SafeKeyIntValue("FontSize");
                                flags = xElement1.SafeKeyIntValue("FontFlags");
                                break;
                            }
                        }
                        break;
                    }
                }
            }
            else
            {
                Name = item.SafeKeyValue("FontName");
                Size = item.SafeKeyIntValue("FontSize");
                flags = item.SafeKeyIntValue("FontFlags");
            }

            // Flags are peeled off from the low bit upward: 1 is bold, 2 is italic and 4 is
            // underline. For example, 7 gives bold, leaving 6; then italic, leaving 4; then
            // underline. Higher bits are ignored by the modulo tests.
            IsBold = flags % 2 == 1;
            if (IsBold) flags--;
            IsItalic = flags % 4 == 2;
            if (IsItalic) flags -= 2;
            IsUnderline = flags % 8 == 4;
        }
    }

    public class POItem
    {
        /// <summary>
        /// Only the PO number is set here; every other value stays null until it is assigned.
        /// </summary>
        public POItem(string poNumber)
        {
            PONumber = poNumber;
        }

        public string PONumber { get; set; }

        public string ItemId { get; set; }

        public string Article { get; set; }

        public string Description { get; set; }

        public string Quantity { get; set; }

        public string UnitPrice { get; set; }

        public string Discount { get; set; }

        public string TaxSum { get; set; }

        public string TotalPriceNetto { get; set; }

        public string TotalPriceBrutto { get; set; }

        public string BUId { get; set; }
    }
}
