using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsReport
    {
        public clsReport(string ReportName) { }
        public void AddBR(int Count = 1) { throw new NotImplementedException(); }
        public void AddCell(string Content = "", string Attributes = "") { throw new NotImplementedException(); }
        public void AddCentered(string Text) { throw new NotImplementedException(); }
        public void AddFooter(string Text) { throw new NotImplementedException(); }
        public void AddGreyCell(string Content, string Attributes = "") { throw new NotImplementedException(); }
        public void AddImage(string Folder, string Filename) { throw new NotImplementedException(); }
        public void AddRawHTML(string HTML) { throw new NotImplementedException(); }
        public void AddText(string Text, bool Option) { throw new NotImplementedException(); }
        public void AddTitle() { throw new NotImplementedException(); }
        public string Bold(string Text) { throw new NotImplementedException(); }
        public string Italic(string Text) { throw new NotImplementedException(); }
        public string Class_Header { get { throw new NotImplementedException(); } }
        public void CloseCell() { throw new NotImplementedException(); }
        public void CloseRow() { throw new NotImplementedException(); }
        public void CloseTable() { throw new NotImplementedException(); }
        public void CreateAndShow(string Filename) { throw new NotImplementedException(); }
        public void GenFilenameCreateAndShow(string Folder) { throw new NotImplementedException(); }
        public void OpenCell(string Attributes = "") { throw new NotImplementedException(); }
        public void OpenRow(string Attributes = "") { throw new NotImplementedException(); }
        public void OpenTable(string Attributes = "") { throw new NotImplementedException(); }
        public void PageBreak() { throw new NotImplementedException(); }
        public string PageBreakCode { get { throw new NotImplementedException(); } }
        public string ReportContent { get { throw new NotImplementedException(); } }
        public void SetTableBorder(int Border) { throw new NotImplementedException(); }
        public void SetTablePercentWidth(int Percent) { throw new NotImplementedException(); }
        public void SetTableWidth(int Width) { throw new NotImplementedException(); }
        public int TableWidth { get { throw new NotImplementedException(); } }
    }
}
