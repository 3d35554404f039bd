/*
 * Reads the name and value of one export registration property from a COM object. Both values come
 * back as BSTRs, which interop turns into .NET strings.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    [Guid("CBD1CC44-68EE-4F7A-85C2-0D385D629677"), TypeLibType((short) 4160), ComImport]
    public interface IExportRegistrationProperty
    {
        [DispId(0x60020000)]
        string Name { [DispId(0x60020000), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0x60020001)]
        string Value { [DispId(0x60020001), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }
}
