/*
 * Lists the two search directions, Up and Down. Every other member is an alias of one of them and
 * compares equal to it, so FindOptions.Backwards treats them all alike.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFind
{
    public enum SearchDirection
    {
        Up,
        Down,
        // The callers' other names for the two directions.
        Forward = Down,
        Backward = Up,
        eForwards = Down,
        eBackwards = Up,
        sdForwards = Down,
        sdBackwards = Up,
        FindNext = Down,
        Previous = Up
    }
}
