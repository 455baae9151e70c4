// Plain stand-in for the MS Winsock ActiveX wrapper (AxMSWinsockLib.AxWinsock): there is no COM
// here, so it is an ordinary control that accepts what LannoLia's designer code sets on it.
// LannoLia talks to the EFT-POS terminal through System.Net.Sockets, not through this control.
using System.ComponentModel;
using System.Windows.Forms;

namespace AxMSWinsockLib
{
    public class AxWinsock : Control, ISupportInitialize
    {
        // Like the real control, it is not seen at run time.
        public AxWinsock() { Visible = false; }

        public AxHost.State OcxState { get; set; }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
