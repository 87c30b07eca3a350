/*
 * IDispatch COM event interface whose one PageTextExtracted callback reports page progress with a
 * Cancel flag.
 */
namespace DocumentProcessor90 {
    using System;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("36F81CB8-019D-415D-9001-A8C51500AC16")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _ITextExtractorEvents {
        
        /// <summary>
        /// IDispatch::Invoke finds this method by its dispatch ID, so it must match the COM
        /// definition.
        /// </summary>
        [DispId(1)]
        void PageTextExtracted([In()] int PageNumber, [In()] int TotalPages, [In()] ref bool Cancel);
    }
}
