/*
 * Holds one shared instance of each library helper class in static fields, created when the class
 * is first used. Any code can then reach logging, files, settings, text and other services through
 * Globals.modGlobals, as clsLogger does with cLog.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.Globals
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modGlobals
    {
        public static LibLorbeto.clsLog cLog = new LibLorbeto.clsLog();
        public static LibLorbeto.SJFile.clsFile cFile = new LibLorbeto.SJFile.clsFile();
        public static LibLorbeto.clsText cText = new LibLorbeto.clsText();
        public static LibLorbeto.clsSettings cSettings = new LibLorbeto.clsSettings();
        public static LibLorbeto.clsDecrypt cDecrypt = new LibLorbeto.clsDecrypt();
        public static LibLorbeto.clsEncrypt cEncrypt = new LibLorbeto.clsEncrypt();
        public static LibLorbeto.SJSpell.clsSpell cSpell = new LibLorbeto.SJSpell.clsSpell();
        public static LibLorbeto.clsReg cReg = new LibLorbeto.clsReg();
        public static LibLorbeto.XMLClasses.clsXml cXML = new LibLorbeto.XMLClasses.clsXml();
        public static LibLorbeto.clsInternet cInternet = new LibLorbeto.clsInternet();
        public static LibLorbeto.clsWww cWWW = new LibLorbeto.clsWww();
        public static LibLorbeto.clsDateSubs cDateSubs = new LibLorbeto.clsDateSubs();
        public static LibLorbeto.clsRTF cRTF = new LibLorbeto.clsRTF();
        public static LibLorbeto.clsHTML cHTML = new LibLorbeto.clsHTML();
        public static LibLorbeto.clsLang cLang = new LibLorbeto.clsLang();
        /// <summary>
        /// No instance is created here, so this field is null until something assigns one.
        /// </summary>
        public static LibLorbeto.IRTF RTF_Handler; // interface: assigned by LibLorbetoWin.clsRTF
        /// <summary>
        /// This is an ordinal, case-ignoring comparison in a writable static field, so reassigning
        /// it changes the comparison for every reader.
        /// </summary>
        public static StringComparison IgnoreCase = StringComparison.OrdinalIgnoreCase;
    }
}
