/*
 * IDispatch COM event interface whose one PageCompleted callback reports page progress with a
 * Cancel flag.
 */
namespace DocumentProcessor90 {
    using System;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("7C59D07D-42C4-4247-BC10-19CC9E63453B")]
    public interface _IOCREngineEvents {
        
        /// <summary>
        /// IDispatch::Invoke finds this method by its dispatch ID, so it must match the COM
        /// definition.
        /// </summary>
        [DispId(1)]
        void PageCompleted([In()] int PageNumber, [In()] int TotalPages, [In()] ref bool Cancel);
    }
}
