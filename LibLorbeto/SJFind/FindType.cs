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
        FindOnly,
        Replace,
        ReplaceAll,
        ReplaceOne,
        ActiveSceneBody,
        ProjectNotes,
        // The replace routines' names for the find dialog's replace one and replace all.
        SingleFind = ReplaceOne,
        FindAll = ReplaceAll
    }
}
