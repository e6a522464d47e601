using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace EldaRel.Forms
{
    public class StyleAwareRichTextBox : RichTextBox
    {
        private IContainer components = null;

        public StyleAwareRichTextBox()
        {
            InitializeComponent();
        }

        public void AppendStylizedText(string text, Font font, Color color)
        {
            AppendStylizedText(text, font);
            SelectionColor = color;
        }

        public void AppendStylizedText(string text, Color color)
        {
            AppendStylizedText(text, null, color);
        }

        /// <summary>
        /// Overloads share this path. Text is appended, then selected, so the font and colour that
        /// follow apply only to the new text.
        /// </summary>
        public void AppendStylizedText(string text, Font font)
        {
            // Under Mono, text appended while a selection ends at the end of the text shifts that
            // selection's formatting, so the last styled run would lose it; the caret goes to the
            // end first.
            Select(TextLength, 0);
            AppendText(text);
            // AppendText leaves the caret at the end, so stepping back by the length selects
            // exactly the appended run.
            SelectionStart -= text.Length;
            SelectionLength = text.Length;

            if (font != null)
            {
                SelectionFont = font;
            }
        }

        /// <summary>
        /// Colors every instance of provided text on the textbox
        /// </summary>
        public void ColorText(string text, Color color)
        {
            int index = Find(text, RichTextBoxFinds.WholeWord);
            while (index >= 0)
            {
                SelectionStart = index;
                SelectionLength = text.Length;
                SelectionColor = color;
                // Resuming one character past the match skips the separator after it. For example,
                // a match at 4 of length 3 resumes at 8.
                int nextStart = index + text.Length + 1;
                index = nextStart <= TextLength ? Find(text, nextStart, RichTextBoxFinds.WholeWord) : -1;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            components = new Container();
        }
    }
}
