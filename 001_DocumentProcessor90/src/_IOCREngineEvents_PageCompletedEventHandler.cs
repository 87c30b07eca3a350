/*
 * PageCompleted handler signature; the handler may set the by-reference Cancel flag.
 */
namespace DocumentProcessor90 {
    using System.Runtime.InteropServices;
    
    
    [ComVisible(false)]
    public delegate void _IOCREngineEvents_PageCompletedEventHandler([In()] int PageNumber, [In()] int TotalPages, [In()] ref bool Cancel);
}
