/*
 * Delegate type for handlers of the control's PrintComplete event.
 */
namespace AxPRINTCTRLLib {
    using System.Windows.Forms;
    
    
    public delegate void IFmPrintEvents_PrintCompleteEventHandler(object sender, IFmPrintEvents_PrintCompleteEvent e);
}
