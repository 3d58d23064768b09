using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.TaldeFen
{
    public class clsServer : LibLorbeto.SJMail.clsServer
    {
    }
}
