// Stand-in for the device finder ActiveX control (CLSID A5929EC5-74CF-11D2-BA5E-00002149093D) and
// its device descriptions: it detects the modems of Modem.cs by asking each which fax classes it
// supports.
namespace Stubs
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using FaxmanJr;

    /// <summary>
    /// Constructing a finder runs detection at once, and each device keeps its classes as bits 1, 2
    /// and 4, so a modem answering "0,1,2" gets flags 3 and bClass20 reads 0.
    /// </summary>
    [Guid("A5929EC5-74CF-11D2-BA5E-00002149093D")]
    public class FaxFinder : IFaxFinder
    {
        const short Class1 = 1, Class2 = 2, Class20 = 4;
        List<DeviceDesc> devices;

        public FaxFinder()
        {
            AutoDetect();
        }

        public void AutoDetect()
        {
            devices = new List<DeviceDesc>();
            foreach (Modem modem in Modem.All())
            {
                string[] classes = modem.Command("AT+FCLASS=?").Split(',');
                short flags = (short)((classes.Contains("1") ? Class1 : 0) | (classes.Contains("2") ? Class2 : 0) | (classes.Contains("2.0") ? Class20 : 0));
                DeviceDesc device = new Device();
                device._Init(modem.Port, flags);
                devices.Add(device);
            }
        }

        public DeviceDesc this[short nIndex]
        {
            get { return devices[nIndex]; }
        }

        public short DeviceCount
        {
            get { return (short)devices.Count; }
        }

        class Device : DeviceDesc
        {
            short flags;

            public void _Init(short nPort, short nDevFlags)
            {
                Port = nPort;
                flags = nDevFlags;
            }

            public short Port { get; private set; }
            public short bClass1 { get { return (short)(flags & Class1); } }
            public short bClass2 { get { return (short)(flags & Class2); } }
            public short bClass20 { get { return (short)(flags & Class20); } }
        }
    }
}
