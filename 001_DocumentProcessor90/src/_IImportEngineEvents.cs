/*
 * IDispatch COM event interface with one DocProcessed callback giving current and total document
 * counts.
 */
namespace DocumentProcessor90 {
    using System;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport binds to an existing COM interface, so this GUID must match its definition.
    /// </summary>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("17D38A7D-9B3B-4BCD-9FE5-1C0D70F81B41")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IImportEngineEvents {
        
        [DispId(1)]
        void DocProcessed([In()] int CurrentDoc, [In()] int TotalDocs, [In()] ref bool Cancel);
    }
}
