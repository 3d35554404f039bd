/*
 * Gives read-only access, through COM interop, to the documents produced by an export and to a
 * Type code. Type is a plain int, and this declaration does not define its codes.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    [TypeLibType((short) 4160), Guid("353CCC85-4DB6-4D28-B8BC-0EC9CC1FCF6F"), ComImport]
    public interface IExportResults
    {
        [DispId(0x60020000)]
        IDocuments Documents { [DispId(0x60020000), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0x60020001)]
        int Type { [TypeLibFunc((short) 0x40), DispId(0x60020001), MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
}
