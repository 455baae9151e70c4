/*
 * Checks how the control's FPError event behaves. A status read on a new control fails and raises
 * FPError with the returned code. Handlers stop being called once removed, and a handler added
 * twice runs twice per failure until it has been removed twice.
 */
using MelreRa;
using Xunit;

namespace MelreRa.Tests
{
    public class MivolixFPControlEventTests
    {
        [Fact]
        public void FPErrorReachesAHandlerUntilItIsRemoved()
        {
            MivolixFPControl control = new MivolixFPControlClass();
            int calls = 0;
            short code = 0;
            // Counts calls and keeps the last error code, so the test sees how often FPError fired
            // and with what code.
            __MivolixFPControl_FPErrorEventHandler handler = delegate (ref short errorCode, ref int extended) { calls++; code = errorCode; };

            control.FPError += handler;
            // The port is closed, so the status read fails.
            Assert.Equal(enumEPS_OP_RETVALUE.EPS_OP_NOAPERTE, control.opReadStato(1));
            Assert.Equal(1, calls);
            Assert.Equal((short)enumEPS_OP_RETVALUE.EPS_OP_NOAPERTE, code);

            control.FPError -= handler;
            // The same failing read must now leave the count at one.
            control.opReadStato(1);
            Assert.Equal(1, calls);
        }

        [Fact]
        public void EachDuplicateHandlerNeedsItsOwnRemoval()
        {
            MivolixFPControl control = new MivolixFPControlClass();
            int calls = 0;
            __MivolixFPControl_FPErrorEventHandler handler = delegate (ref short errorCode, ref int extended) { calls++; };
            control.FPError += handler;
            control.FPError += handler;

            control.opReadStato(1);
            Assert.Equal(2, calls);

            // One copy stays subscribed, so the next read adds exactly one call, taking the count
            // from 2 to 3.
            control.FPError -= handler;
            control.opReadStato(1);
            Assert.Equal(3, calls);

            // The second removal drops the last copy, so the count stays at 3.
            control.FPError -= handler;
            control.opReadStato(1);
            Assert.Equal(3, calls);
        }
    }
}
