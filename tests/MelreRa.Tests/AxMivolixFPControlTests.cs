/*
 * Checks the wrapper from both sides: hosted on a shown form, it opens the port and reads a ready
 * status; never hosted, it throws on a property read.
 */
using System.Windows.Forms;
using AxMelreRa;
using MelreRa;
using Xunit;

namespace MelreRa.Tests
{
    public class AxMivolixFPControlTests
    {
        [Fact]
        public void AShownFormReachesTheControlThroughTheWrapper()
        {
            using (Form form = new Form())
            {
                AxMivolixFPControl printer = new AxMivolixFPControl();
                form.Controls.Add(printer);
                form.Show();
                // Processes the messages queued by showing the form before any call goes through
                // the wrapper.
                Application.DoEvents();

                printer.COMPort = 1;
                printer.PortOpen();
                Assert.True(printer.PortIsOpen());
                Assert.Equal(enumEPS_OP_RETVALUE.EPS_OP_SUCCESS, printer.opReadStato(1));
                // Printer ready, journal ready, drawer closed, no document open.
                Assert.Equal("0011", printer.LastState);
            }
        }

        [Fact]
        public void AReadBeforeTheControlExistsThrows()
        {
            AxMivolixFPControl printer = new AxMivolixFPControl();
            // This wrapper was never added to a form, so reading a property throws the wrapper's
            // own exception.
            Assert.Throws<AxHost.InvalidActiveXStateException>(() => printer.LastState);
        }
    }
}
