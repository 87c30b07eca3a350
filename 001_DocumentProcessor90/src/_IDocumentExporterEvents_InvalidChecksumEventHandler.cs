/*
 * Handler signature for InvalidChecksum; Cancel is passed by reference.
 */
namespace DocumentProcessor90 {
    using System.Runtime.InteropServices;
    
    
    [ComVisible(false)]
    public delegate void _IDocumentExporterEvents_InvalidChecksumEventHandler([In()] ref bool Cancel);
}
