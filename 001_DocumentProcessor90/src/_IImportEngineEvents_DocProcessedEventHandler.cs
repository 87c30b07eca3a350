/*
 * DocProcessed handler signature: current document, total documents, and a by-reference Cancel
 * flag.
 */
namespace DocumentProcessor90 {
    using System.Runtime.InteropServices;
    
    
    [ComVisible(false)]
    public delegate void _IImportEngineEvents_DocProcessedEventHandler([In()] int CurrentDoc, [In()] int TotalDocs, [In()] ref bool Cancel);
}
