using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsDateSubs
    {
        public string ConvertMyDateVar(string Text) { throw new NotImplementedException(); }
        public string DateSeparator() { throw new NotImplementedException(); }
        public int SysDateDayField { get { throw new NotImplementedException(); } }
        public int SysDateMonthField { get { throw new NotImplementedException(); } }
    }
}
