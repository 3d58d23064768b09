using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsDelay
    {
        public delegate void DoEventNowEventHandler();
        public event DoEventNowEventHandler DoEventNow;
        public void Delay(int Seconds) { throw new NotImplementedException(); }
        public void DoEvents() { throw new NotImplementedException(); }
        public void DoEventsForced() { throw new NotImplementedException(); }
        public void RegularDoEvents() { throw new NotImplementedException(); }
        public void Sleep(int Milliseconds) { throw new NotImplementedException(); }
    }
}
