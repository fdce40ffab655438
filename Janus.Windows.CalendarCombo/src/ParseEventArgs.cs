/*
 * Bundles a piece of text with a date and a null-date flag and passes them to ParseEventHandler
 * callbacks.
 */
namespace Janus.Windows.CalendarCombo
{
    using System;

    public class ParseEventArgs
    {
        private bool isNullDate;
        private DateTime value;
        private string text;
        /// <summary>
        /// Internal, so only code in this assembly can create instances; the three values are
        /// stored without any checks.
        /// </summary>
        internal ParseEventArgs(string text, DateTime value, bool isNullDate)
        {
            this.text = text;
            this.value = value;
            this.isNullDate = isNullDate;
        }

        public bool IsNullDate
        {
            get { return isNullDate; }
            set { isNullDate = value; }
        }

        public DateTime Value
        {
            get { return this.value; }
            set { this.value = value; }
        }

        /// <summary>
        /// Read-only, unlike Value and IsNullDate, which a handler may overwrite.
        /// </summary>
        public string Text
        {
            get { return text; }
        }
    }
}

namespace Janus.Windows.CalendarCombo
{
    public delegate void ParseEventHandler(object sender, ParseEventArgs e);
}
