using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace EldaRel.Forms
{
    /// <summary>
    /// A rich text box that colours T-SQL keywords, quoted strings and comments.
    /// </summary>
    public class SqlServerSyntaxHilightTextBox : StyleAwareRichTextBox
    {
        private const string Keywords = "add all alter and any as asc backup begin between break by cascade case cast check "
            + "close coalesce collate column commit constraint continue convert create cross cursor database deallocate "
            + "declare default delete desc distinct drop else end escape except exec execute exists fetch for foreign "
            + "from full function go goto grant group having identity if in index inner insert intersect into is join "
            + "key kill left like merge not null nullif of off on open option or order outer over percent primary print "
            + "proc procedure raiserror references return revoke right rollback rowcount save schema select set some "
            + "table then top tran transaction trigger truncate union unique update use values view when where while with";

        private IContainer components = null;
        private Timer refreshTimer;
        private bool hilighting;

        public SqlServerSyntaxHilightTextBox()
        {
            InitializeComponent();
        }

        /// <summary>
        /// When true, the text is coloured again RefreshDelay milliseconds after the last change.
        /// </summary>
        public bool AutoHilight { get; set; } = true;

        public int RefreshDelay { get; set; } = 100;
        public Color KeywordColor { get; set; } = Color.Blue;
        public Color CommentColor { get; set; } = Color.Green;
        public Color QuotedColor { get; set; } = Color.Brown;

        /// <summary>
        /// Starts a comment that runs to the end of the line; empty turns such comments off.
        /// </summary>
        public string EndOfLineCommentMark { get; set; } = "--";

        public string ClosedCommentStartMark { get; set; } = "/*";
        public string ClosedCommentEndMark { get; set; } = "*/";

        /// <summary>
        /// Each character opens a quoted string that the same character closes.
        /// </summary>
        public string QuoteChars { get; set; } = "'\"";

        /// <summary>
        /// When true, a typed Tab is replaced by TabSize spaces.
        /// </summary>
        public bool ExpandTab { get; set; }

        public int TabSize { get; set; } = 4;

        /// <summary>
        /// Colours the whole text now: everything in ForeColor, then each keyword, quoted string and
        /// comment in its colour. The caret and selection are kept.
        /// </summary>
        public void Hilight()
        {
            // One left-to-right scan finds comments, quoted strings and keywords, so a keyword or a
            // quote inside a comment, or a comment mark inside a string, does not start a token.
            string pattern = "";
            if (!string.IsNullOrEmpty(EndOfLineCommentMark))
            {
                pattern += "(?<c>" + Regex.Escape(EndOfLineCommentMark) + @"[^\r\n]*)|";
            }
            if (!string.IsNullOrEmpty(ClosedCommentStartMark) && !string.IsNullOrEmpty(ClosedCommentEndMark))
            {
                pattern += "(?<c>" + Regex.Escape(ClosedCommentStartMark) + ".*?(?:" + Regex.Escape(ClosedCommentEndMark) + @"|\z))|";
            }
            foreach (char quoteChar in QuoteChars ?? "")
            {
                // An unclosed string runs to the end of the text.
                string quote = Regex.Escape(quoteChar.ToString());
                pattern += "(?<q>" + quote + "[^" + quote + "]*(?:" + quote + @"|\z))|";
            }
            pattern += @"(?<![\w@#])(?:" + Keywords.Replace(' ', '|') + @")(?![\w@#])";

            hilighting = true;
            int selectionStart = SelectionStart;
            int selectionLength = SelectionLength;
            Select(0, TextLength);
            SelectionColor = ForeColor;
            foreach (Match match in Regex.Matches(Text, pattern, RegexOptions.IgnoreCase | RegexOptions.Singleline))
            {
                Select(match.Index, match.Length);
                SelectionColor = match.Groups["c"].Success ? CommentColor
                    : match.Groups["q"].Success ? QuotedColor : KeywordColor;
            }
            Select(selectionStart, selectionLength);
            hilighting = false;
        }

        /// <summary>
        /// Loads a rich text file (one that starts with "{\rtf") as rich text, any other as plain
        /// text: Mono's SaveFile writes plain text, whose line breaks reading it as rich text would
        /// drop. Mono does not raise TextChanged for a loaded file, so it is raised here, as on
        /// Windows, and the loaded text is coloured.
        /// </summary>
        public new void LoadFile(string path)
        {
            bool rich = File.ReadAllText(path).StartsWith(@"{\rtf", StringComparison.Ordinal);
            base.LoadFile(path, rich ? RichTextBoxStreamType.RichText : RichTextBoxStreamType.PlainText);
            OnTextChanged(EventArgs.Empty);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (AutoHilight && !hilighting)
            {
                // Restarting on every change delays the colouring until typing pauses.
                refreshTimer.Stop();
                refreshTimer.Interval = Math.Max(1, RefreshDelay);
                refreshTimer.Start();
            }
        }

        /// <summary>
        /// Runs before the box or its form handle the key, so Tab is caught even though it would
        /// otherwise move the focus.
        /// </summary>
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            if (ExpandTab && keyData == Keys.Tab)
            {
                SelectedText = new string(' ', TabSize);
                return true;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        private void refreshTimer_Tick(object sender, EventArgs e)
        {
            refreshTimer.Stop();
            if (AutoHilight)
            {
                Hilight();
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
            refreshTimer = new Timer(components);
            refreshTimer.Tick += refreshTimer_Tick;
        }
    }
}
