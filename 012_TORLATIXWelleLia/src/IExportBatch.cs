/*
 * Declares the COM interface for an export batch. It exposes the batch's type name, numeric Id,
 * the documents it holds, and its registration properties, both as a collection and by name.
 */
namespace TORLATIX.WelleLia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("92C541E6-2F86-4B2E-86B9-012ACA819607"), ComImport, TypeLibType((short)0x1040)]
    public interface IExportBatch
    {
        [DispId(0x60020000)]
        string BatchTypeName { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020000)][return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(0x60020001)]
        TORLATIX.WelleLia.IExportDocuments Documents { [DispId(0x60020001), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// IndexerName maps this string-keyed indexer to the COM property RegistrationProperty, so
        /// C# callers write batch["Name"]. TypeLibFunc 0x40 hides it, and RegistrationProperties
        /// below, from type-library browsers.
        /// </summary>
        [DispId(0x60020002), IndexerName("RegistrationProperty")]
        string this[[MarshalAs(UnmanagedType.BStr), In] string Name] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002), TypeLibFunc(0x40)][return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(0x60020003)]
        TORLATIX.WelleLia.IProperties RegistrationProperties { [TypeLibFunc(0x40), DispId(0x60020003), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// This Id is an int, while IExportDocument.Id is a string.
        /// </summary>
        [DispId(0x60020004)]
        int Id { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020004)] get; }
    }
}
