using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFind
{
    public enum FindType
    {
        eFind,
        eReplace,
        eReplaceAll,
        Find,
        FindAll,
        FindOnly,
        Replace,
        ReplaceAll,
        ReplaceOne,
        SingleFind,
        ActiveSceneBody,
        ProjectNotes
    }
}
