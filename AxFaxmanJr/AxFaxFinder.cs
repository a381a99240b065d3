/*
 * Hosts a COM control, created from the class id on the attribute, as a Windows Forms AxHost that
 * reads FaxmanJr.DeviceDesc values by short index. AxHost calls AttachInterfaces once the control
 * exists, and that method stores its IFaxFinder interface in ocx. The indexer, DeviceCount and
 * AutoDetect forward to that field and throw InvalidActiveXStateException while it is null.
 */
namespace AxFaxmanJr
{
    using System.Runtime.InteropServices;
    using System.ComponentModel;
    using System;
    using System.Windows.Forms;
    
    
    [System.Windows.Forms.AxHost.ClsidAttribute("{a5929ec5-74cf-11d2-ba5e-00002149093d}")]
    [DesignTimeVisibleAttribute(true)]
    [DefaultPropertyAttribute("Item")]
    public class AxFaxFinder : System.Windows.Forms.AxHost
    {
        
        /// <summary>
        /// Null until AttachInterfaces succeeds, and every member checks it before forwarding a
        /// call.
        /// </summary>
        private FaxmanJr.IFaxFinder ocx;
        
        /// <summary>
        /// Passes the same class id as the attribute to AxHost, which creates the control from it.
        /// </summary>
        public AxFaxFinder() : 
                base("a5929ec5-74cf-11d2-ba5e-00002149093d")
        {
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(0)]
        public virtual FaxmanJr.DeviceDesc this[short nIndex]
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Item", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The index goes to the control unchanged, with no range check against DeviceCount
                // here.
                return this.ocx[nIndex];
            }
        }
        
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(1)]
        public virtual short DeviceCount
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DeviceCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DeviceCount;
            }
        }
        
        public virtual void AutoDetect()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoDetect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AutoDetect();
        }
        
        protected override void AttachInterfaces()
        {
            try
            {
                // If the cast fails, the empty catch swallows the exception and ocx stays null, so
                // each member throws InvalidActiveXStateException.
                this.ocx = ((FaxmanJr.IFaxFinder)(this.GetOcx()));
            }
            catch (System.Exception)
            {
            }
        }
    }
}
