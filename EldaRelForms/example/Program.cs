/*
 * Builds a 640 by 480 form holding a group box of two radio buttons and three check boxes, a
 * StyleAwareRichTextBox and a SqlServerSyntaxHilightTextBox, and writes to the console the group
 * box selection and the text of both boxes. The group box is queried and the SQL box filled before
 * the form is shown, while the rich text box is styled only after Show. Application.Run then
 * blocks until the form closes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace EldaRel.Forms.Example
{
    /// <summary>
    /// Shows each control of the library on one form and prints what its methods return.
    /// </summary>
    internal static class Program
    {
        [STAThread]
        private static void Main()
        {
            Form form = new Form();
            form.Text = "EldaRelForms example";
            form.ClientSize = new Size(640, 480);

            IdentifyingGroupBox groupBox = new IdentifyingGroupBox();
            groupBox.Text = "Options";
            groupBox.SetBounds(10, 10, 620, 80);
            string[] names = { "First", "Second", "Box A", "Box B", "Box C" };
            for (int i = 0; i < names.Length; i++)
            {
                // Indexes 0 and 1 become radio buttons and the rest become check boxes. Each
                // control starts 120 pixels right of the previous one, so "Box C" (i = 4) sits at
                // x 490.
                ButtonBase button = i < 2 ? (ButtonBase)new RadioButton() : new CheckBox();
                button.Text = names[i];
                button.SetBounds(10 + i * 120, 30, 110, 24);
                // Controls keeps the order of adding, so below Controls[1] is "Second", and
                // Controls[2] and [4] are "Box A" and "Box C".
                groupBox.Controls.Add(button);
            }
            ((RadioButton)groupBox.Controls[1]).Checked = true;
            ((CheckBox)groupBox.Controls[2]).Checked = true;
            ((CheckBox)groupBox.Controls[4]).Checked = true;
            Console.WriteLine("GetSelectedRadioButtonName: " + groupBox.GetSelectedRadioButtonName());
            Console.WriteLine("GetSelectedCheckBoxNames: " + string.Join(", ", groupBox.GetSelectedCheckBoxNames()));

            SqlServerSyntaxHilightTextBox sqlBox = new SqlServerSyntaxHilightTextBox();
            sqlBox.SetBounds(10, 230, 620, 240);
            sqlBox.AutoHilight = true;
            sqlBox.ClosedCommentEndMark = "*/";
            sqlBox.ClosedCommentStartMark = "/*";
            sqlBox.CommentColor = Color.Green;
            sqlBox.EndOfLineCommentMark = "--";
            sqlBox.ExpandTab = false;
            sqlBox.Font = new Font("Tahoma", 9f);
            sqlBox.KeywordColor = Color.Blue;
            // With both quote characters set, 'Paris' and "Select" are coloured as quoted strings,
            // so the keyword inside the double quotes does not get KeywordColor.
            sqlBox.QuoteChars = "'\"";
            sqlBox.QuotedColor = Color.Brown;
            sqlBox.RefreshDelay = 100;
            sqlBox.TabSize = 4;
            // Coloured RefreshDelay milliseconds after the form starts handling messages.
            sqlBox.Text = "/* Customers by city\n   and name */\nSELECT Name, City FROM Customers -- all rows\n"
                + "WHERE City = 'Paris' AND Name <> \"Select\"\nORDER BY Name";
            Console.WriteLine("SqlServerSyntaxHilightTextBox.Text: " + sqlBox.Text);

            StyleAwareRichTextBox styleBox = new StyleAwareRichTextBox();
            styleBox.SetBounds(10, 100, 620, 120);
            form.Controls.AddRange(new Control[] { groupBox, styleBox, sqlBox });
            // Mono drops formatting applied to a rich text box before its handle exists, so the
            // form is shown before the text is styled.
            form.Show();
            styleBox.AppendStylizedText("Green\n", Color.Green);
            styleBox.AppendStylizedText("italic\n", new Font(styleBox.Font, FontStyle.Italic));
            styleBox.AppendStylizedText("bold red\n", new Font(styleBox.Font, FontStyle.Bold), Color.Red);
            styleBox.AppendStylizedText("plain, every word blue in purple.", styleBox.Font, styleBox.ForeColor);
            styleBox.ColorText("blue", Color.Purple);
            Console.WriteLine("StyleAwareRichTextBox.Text: " + styleBox.Text);
            Application.Run(form);
        }
    }
}
