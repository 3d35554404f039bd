using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    // Interfaces of the host's object model that the declarations in this assembly name as
    // property, parameter or base types. They carry only the members that code here uses; the
    // host's own type library defines the rest. No [ComImport]/[Guid]: their COM identities are
    // not known here, so they serve managed hosts only.

    /// <summary>Named values (document and batch properties, environment variables, localized strings).</summary>
    public interface IProperties { }

    /// <summary>One named value of an IExportRegistrationProperties collection.</summary>
    public interface IProperty { }

    /// <summary>Options for saving exported images, created by NewImageSavingOptions.</summary>
    public interface IExportImageSavingOptions { }

    /// <summary>Rectangle of a page, a field region or a rule's focus.</summary>
    public interface IRect { }

    /// <summary>Rectangles of a field region.</summary>
    public interface IRects { }

    /// <summary>Per-character data of a field's or value's text.</summary>
    public interface ICharactersParams { }

    /// <summary>Parameters of the contour smoother filter of IEditablePictureObject.</summary>
    public interface IContourSmootherParams { }

    /// <summary>
    /// Base of IPictureObject; its SaveAs fills the first slot, which IPictureObject redeclares
    /// with "new" at the same DispId.
    /// </summary>
    public interface IExportPicture
    {
        [DispId(1610743808)]
        void SaveAs([In, MarshalAs(UnmanagedType.BStr)] string _fileName, [Optional, In, MarshalAs(UnmanagedType.Struct)] object _options);
    }

    /// <summary>Rectangle of an IExportRects collection.</summary>
    public interface IExportRect { }

    /// <summary>Pages of an exported document.</summary>
    public interface IExportPages { }

    /// <summary>Child fields of an exported document.</summary>
    public interface IExportFields { }

    /// <summary>Field of an exported document, reached by name.</summary>
    public interface IExportField { }

    /// <summary>Lookup data set that a rule reaches by name through IRuleContext.DataSet.</summary>
    public interface IDataSet { }
}
