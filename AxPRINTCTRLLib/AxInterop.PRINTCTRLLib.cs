/*
 * Hosts a COM ActiveX print control on a Windows Forms surface through AxHost, exposing its AppID
 * property and About method and relaying its PrintStart and PrintComplete notifications as .NET
 * events. AxHost calls AttachInterfaces once the control exists, which stores the control in ocx.
 * CreateSink then connects an event sink to the control's IFmPrintEvents connection point, and
 * DetachSink later releases that connection through the saved cookie. Members that use ocx throw
 * InvalidActiveXStateException while it is null. The two event classes carry the arguments passed
 * to subscribers.
 */
namespace AxPRINTCTRLLib {
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Security.Permissions;
    using System.Windows.Forms;
    
    
    /// <summary>
    /// AxHost creates the COM class with this CLSID, which matches the string given to the base
    /// constructor.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{e3bdb1c4-49aa-11d2-b96b-00a0243d54a2}")]
    [System.ComponentModel.DefaultEventAttribute("PrintStart")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxFmPrint : AxHost {
        
        /// <summary>
        /// Null until AttachInterfaces succeeds, so every member checks it before forwarding a
        /// call.
        /// </summary>
        private PRINTCTRLLib.IFmPrint ocx;
        
        private AxFmPrintEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Set by CreateSink and used only by DetachSink to disconnect the event sink.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        public AxFmPrint() : 
                base("e3bdb1c4-49aa-11d2-b96b-00a0243d54a2") {
            // Registers About so that AxHost's about-box command forwards to the control's own
            // About.
            SetAboutBoxDelegate(new AxHost.AboutBoxDelegate(About));
        }
        
        /// <summary>
        /// Hidden from designer serialization, so AppID is not written into form code and is not
        /// read before the control exists.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual string AppID {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AppID", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AppID;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AppID", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AppID = value;
            }
        }
        
        public event IFmPrintEvents_PrintCompleteEventHandler PrintComplete;
        
        public event IFmPrintEvents_PrintStartEventHandler PrintStart;
        
        public virtual void About() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("About", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.About();
        }
        
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxFmPrintEventMulticaster(this);
                // If this throws, the exception is swallowed, cookie stays unset and neither event
                // is raised.
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(PRINTCTRLLib.IFmPrintEvents));
            }
            catch (System.Exception) {
            }
        }
        
        protected override void DetachSink() {
            try {
                // Any exception here is caught, including the one a null cookie causes when
                // CreateSink failed.
                this.cookie.Disconnect();
            }
            catch (System.Exception) {
            }
        }
        
        protected override void AttachInterfaces() {
            try {
                // If the object does not implement IFmPrint, the cast throws and ocx keeps its
                // previous value.
                this.ocx = ((PRINTCTRLLib.IFmPrint)(this.GetOcx()));
            }
            catch (System.Exception) {
            }
        }
        
        internal void RaiseOnPrintComplete(object sender, IFmPrintEvents_PrintCompleteEvent e) {
            // The delegate is null when no handler is subscribed, and in that case the event is
            // dropped.
            if ((this.PrintComplete != null)) {
                this.PrintComplete(sender, e);
            }
        }
        
        internal void RaiseOnPrintStart(object sender, IFmPrintEvents_PrintStartEvent e) {
            if ((this.PrintStart != null)) {
                this.PrintStart(sender, e);
            }
        }
    }
    
    public class IFmPrintEvents_PrintCompleteEvent {
        
        public string printFileName;
        
        /// <summary>
        /// Passed through as the control reports it; nothing here interprets the value.
        /// </summary>
        public short status;
        
        public int pages;
        
        public IFmPrintEvents_PrintCompleteEvent(string printFileName, short status, int pages) {
            this.printFileName = printFileName;
            this.status = status;
            this.pages = pages;
        }
    }
    
    public class IFmPrintEvents_PrintStartEvent {
        
        public string printFileName;
        
        public IFmPrintEvents_PrintStartEvent(string printFileName) {
            this.printFileName = printFileName;
        }
    }
}
