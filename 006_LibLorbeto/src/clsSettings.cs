using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsSettings
    {
        public T sGet<T>(string SettingName, T DefaultValue) { throw new NotImplementedException(); }
        public void sSet(string SettingName, object Value) { throw new NotImplementedException(); }
        public bool isSettingPresent(string SettingName) { throw new NotImplementedException(); }
        public void DeleteSettingByName(string SettingName) { throw new NotImplementedException(); }
        public void DeleteAllSettings() { throw new NotImplementedException(); }
        public bool LoadSettings(string Filename, bool Option = false) { throw new NotImplementedException(); }
        public void SaveSettings(string Filename) { throw new NotImplementedException(); }
        public void AddToSet(string SetName, string Value) { throw new NotImplementedException(); }
        public void DeleteASet(string SetName) { throw new NotImplementedException(); }
        public void DeleteFromSetByValue(string SetName, string Value) { throw new NotImplementedException(); }
        public object ReadFromSet(string SetName, int Index) { throw new NotImplementedException(); }
        public int SetCount(string SetName) { throw new NotImplementedException(); }
        public System.Collections.Hashtable AllSettings { get { throw new NotImplementedException(); } }
        public string CurrentSettingsFile { get { throw new NotImplementedException(); } }
    }
}
