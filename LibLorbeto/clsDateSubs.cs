using System;
using System.Globalization;

namespace LibLorbeto
{
    /// <summary>Date helpers that follow the system's short date format.</summary>
    public class clsDateSubs
    {
        /// <summary>
        /// Expands the date placeholder %date% (any case) in a folder or file name to today's date
        /// as yyyy-MM-dd, so a job can write to a new dated folder each day.
        /// </summary>
        public string ConvertMyDateVar(string Text)
        {
            if (string.IsNullOrEmpty(Text)) return Text;
            return Microsoft.VisualBasic.Strings.Replace(Text, "%date%", DateTime.Now.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), 1, -1, Microsoft.VisualBasic.CompareMethod.Text);
        }

        /// <summary>The separator of the system's short date format, e.g. "/".</summary>
        public string DateSeparator()
        {
            return CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator;
        }

        /// <summary>The 1-based position of the day among the short date's day, month and year fields.</summary>
        public int SysDateDayField
        {
            get { return FieldPosition('d'); }
        }

        /// <summary>The 1-based position of the month among the short date's fields.</summary>
        public int SysDateMonthField
        {
            get { return FieldPosition('M'); }
        }

        private static int FieldPosition(char Field)
        {
            string Pattern = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
            int Position = 0;
            char Last = '\0';
            foreach (char c in Pattern)
            {
                if ((c == 'd' || c == 'M' || c == 'y') && c != Last)
                {
                    Position++;
                    if (c == Field) return Position;
                }
                Last = c;
            }
            return 0;
        }
    }
}
