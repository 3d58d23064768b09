using System;

namespace LibLorbeto
{
    /// <summary>
    /// Stands in for a VB parameterized property (e.g. cFields.Str("Name", "") = v), which C#
    /// cannot declare by name. The owning class exposes a get-only property of this type; VB binds
    /// X(Name) and X(Name, Default) (get and set) to the default indexer below.
    /// </summary>
    public class NamedValues<T>
    {
        private readonly Func<string, T, T> mGetter;
        private readonly Action<string, T> mSetter;

        /// <param name="Getter">Receives the name and the default value (default(T) when the caller gave none).</param>
        /// <param name="Setter">Receives the name and the new value.</param>
        public NamedValues(Func<string, T, T> Getter, Action<string, T> Setter)
        {
            mGetter = Getter;
            mSetter = Setter;
        }

        public T this[string Name]
        {
            get { return mGetter(Name, default(T)); }
            set { mSetter(Name, value); }
        }

        /// <summary>The Default is used only when reading; a write stores the value under Name.</summary>
        public T this[string Name, T Default]
        {
            get { return mGetter(Name, Default); }
            set { mSetter(Name, value); }
        }
    }
}
