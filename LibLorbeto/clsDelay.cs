using System;
using System.Diagnostics;
using System.Threading;

namespace LibLorbeto
{
    /// <summary>
    /// Waits and message pumping. This library has no message loop of its own: DoEventNow asks
    /// the owner (LibLorbetoWin answers with Application.DoEvents) to process pending events.
    /// </summary>
    public class clsDelay
    {
        public delegate void DoEventNowEventHandler();
        public event DoEventNowEventHandler DoEventNow;

        private readonly Stopwatch LastDoEvents = Stopwatch.StartNew();
        /// <summary>RegularDoEvents pumps at most this often, so tight loops stay fast.</summary>
        private const int RegularIntervalMs = 100;

        /// <summary>Waits the given seconds while keeping the user interface responsive.</summary>
        public void Delay(int Seconds)
        {
            Stopwatch sw = Stopwatch.StartNew();
            while (sw.ElapsedMilliseconds < Seconds * 1000L)
            {
                DoEvents();
                Thread.Sleep(10);
            }
        }

        public void DoEvents()
        {
            LastDoEvents.Restart();
            if (DoEventNow != null) DoEventNow();
        }

        /// <summary>Processes pending events now, e.g. so a splash screen paints before a long load.</summary>
        public void DoEventsForced()
        {
            DoEvents();
        }

        /// <summary>For loops: processes events only when the last call is long enough ago.</summary>
        public void RegularDoEvents()
        {
            if (LastDoEvents.ElapsedMilliseconds >= RegularIntervalMs) DoEvents();
        }

        public void Sleep(int Milliseconds)
        {
            Thread.Sleep(Milliseconds);
        }
    }
}
