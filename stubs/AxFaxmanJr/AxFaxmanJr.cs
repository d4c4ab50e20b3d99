// Stands in for the ActiveX hosts of the FaxmanJr fax component (AxFaxmanJr.AxFaxmanJr and
// AxFaxmanJr.AxFaxFinder): controls the form places and configures (OcxState, ContainingControl).
// AxFaxmanJr keeps the port chosen for the fax object; AxFaxFinder lists this machine's serial
// ports as the fax devices found, each as a FaxmanJr.DeviceDesc.
using System.ComponentModel;
using System.Linq;
using System.IO.Ports;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace AxFaxmanJr
{
    public class AxFaxmanJr : Control, ISupportInitialize
    {
        public AxFaxmanJr() { Visible = false; }

        public AxHost.State OcxState { get; set; }
        public ContainerControl ContainingControl { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        public short Port { get; set; }
    }

    public class AxFaxFinder : Control, ISupportInitialize
    {
        public AxFaxFinder() { Visible = false; }

        public AxHost.State OcxState { get; set; }
        public ContainerControl ContainingControl { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        private static short[] Ports()
        {
            return SerialPort.GetPortNames()
                .Select(n => Regex.Match(n, @"(\d+)$"))
                .Where(m => m.Success)
                .Select(m => short.Parse(m.Groups[1].Value))
                .Distinct().OrderBy(p => p).ToArray();
        }

        public short DeviceCount { get { return (short)Ports().Length; } }

        public FaxmanJr.DeviceDesc Item(short index) { return new SerialFaxDevice(Ports()[index]); }

        /// <summary>A serial port taken as a fax device of the first class.</summary>
        private sealed class SerialFaxDevice : FaxmanJr.DeviceDesc
        {
            internal SerialFaxDevice(short port) { Port = port; }
            public short Port { get; }
            public bool bClass1 { get { return true; } }
            public bool bClass2 { get { return false; } }
            public bool bClass20 { get { return false; } }
        }
    }
}
