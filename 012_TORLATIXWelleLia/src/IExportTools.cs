/*
 * Acts as a factory over COM: NewImageSavingOptions asks the COM object for an
 * IExportImageSavingOptions interface and returns it.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    [ComImport, TypeLibType((short) 0x1050), Guid("98DFD60F-ACD4-4296-9B0F-F5D582C00E01")]
    public interface IExportTools
    {
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x60020000), MethodImpl(MethodImplOptions.InternalCall)]
        IExportImageSavingOptions NewImageSavingOptions();
    }
}
