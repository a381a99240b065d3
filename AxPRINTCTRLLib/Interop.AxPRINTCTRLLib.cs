/*
 * Turns calls on the print-events interface into events on the owning AxFmPrint: each callback
 * wraps its arguments in an event object and passes it to the parent's raise method, with the
 * parent as sender.
 */
namespace AxPRINTCTRLLib
{


    public class AxFmPrintEventMulticaster : PRINTCTRLLib.IFmPrintEvents
    {
        private AxFmPrint parent;

        public AxFmPrintEventMulticaster(AxFmPrint parent)
        {
            this.parent = parent;
        }

        public virtual void PrintComplete(string printFileName, short status, int pages)
        {
            IFmPrintEvents_PrintCompleteEvent e = new 
                IFmPrintEvents_PrintCompleteEvent(printFileName, status, pages);
            parent.RaiseOnPrintComplete(parent, e);
        }

        public virtual void PrintStart(ref string printFileName)
        {
            IFmPrintEvents_PrintStartEvent e = new 
                IFmPrintEvents_PrintStartEvent(printFileName);
            parent.RaiseOnPrintStart(parent, e);
            // Copying the name back through the ref parameter returns any file name a handler set
            // on the event object to whoever called PrintStart.
            printFileName = e.printFileName;
        }
    }
}
