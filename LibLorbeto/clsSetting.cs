using System;

namespace LibLorbeto
{
    /// <summary>One entry of the settings file: the name as written and its value as stored.</summary>
    public class clsSetting
    {
        public clsSetting(string Key, object Value)
        {
            this.Key = Key;
            this.Value = Value;
        }

        public string Key { get; private set; }
        public object Value { get; set; }
    }
}
