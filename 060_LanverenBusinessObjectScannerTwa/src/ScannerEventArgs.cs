/*
 * Event arguments that hand subscribers the list of file strings passed to the constructor.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.ScannerTwain
{
    public class ScannerEventArgs : System.EventArgs
    {
        private List<string> m_ScannerFiles;
        public ScannerEventArgs(List<string> _files)
        {
            // Stores the caller's list reference, so later changes to it show through
            // ScannerFiles.
            m_ScannerFiles = _files;
        }
        public List<string> ScannerFiles { get { return m_ScannerFiles; } }
    }
}
