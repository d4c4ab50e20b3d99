// Stands in for the ActiveX host of the EasyByte Cryptocx control (AxEasyByte_Cryptocx.AxCryptocx):
// a small WinForms control the form places and configures (OcxState, ContainingControl); its
// properties and PGPFileEncrypt hand on to the Cryptocx object (EasyByte_Cryptocx.CryptocxClass),
// which does the encryption.
using System.ComponentModel;
using System.Windows.Forms;
using EasyByte_Cryptocx;

namespace AxEasyByte_Cryptocx
{
    public class AxCryptocx : Control, ISupportInitialize
    {
        private readonly CryptocxClass ocx = new CryptocxClass();

        public AxCryptocx() { Visible = false; }

        public AxHost.State OcxState { get; set; }
        public ContainerControl ContainingControl { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        public string LicenseKey { get { return ocx.LicenseKey; } set { ocx.LicenseKey = value; } }
        public string SourceFile { get { return ocx.SourceFile; } set { ocx.SourceFile = value; } }
        public string DestinationFile { get { return ocx.DestinationFile; } set { ocx.DestinationFile = value; } }
        public string KeyFolder { get { return ocx.KeyFolder; } set { ocx.KeyFolder = value; } }
        public string UserID { get { return ocx.UserID; } set { ocx.UserID = value; } }

        public string PGPFileEncrypt() { return ocx.PGPFileEncrypt(); }
    }
}
