/*
 * IDispatch-only COM event interface whose single PageImported callback reports page progress with
 * a Cancel flag.
 */
namespace DocumentProcessor90 {
    using System;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("D9B300B4-2BF8-4144-B592-E24B72D7399C")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IDocumentImporterEvents {
        
        /// <summary>
        /// IDispatch::Invoke finds this method by its dispatch ID, so it must match the COM
        /// definition.
        /// </summary>
        [DispId(1)]
        void PageImported([In()] int PageNumber, [In()] int TotalPages, [In()] ref bool Cancel);
    }
}
