/*
 * Delegate type for handlers of the control's PrintStart event.
 */
namespace AxPRINTCTRLLib {
    using System.Windows.Forms;
    
    
    public delegate void IFmPrintEvents_PrintStartEventHandler(object sender, IFmPrintEvents_PrintStartEvent e);
}
