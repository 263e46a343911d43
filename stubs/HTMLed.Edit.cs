// The editor control stand-in's document commands: files, print, edit, selection and formatting.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace lorbeVia
{
    public partial class HTMLed
    {
        private static string PathOf(object url)
        {
            string path = url is Missing ? null : url as string;
            Uri uri;
            if (!string.IsNullOrEmpty(path) && path.Contains(":/") && Uri.TryCreate(path, UriKind.Absolute, out uri) && uri.IsFile) return uri.LocalPath;
            return path;
        }

        private const string HtmlFiles = "HTML files (*.htm;*.html)|*.htm;*.html|All files (*.*)|*.*";

        /// <summary>
        /// The path or file: URL given, else the file chosen in a file dialog; null when cancelled.
        /// </summary>
        private string PathOrChosen(object url, Func<FileDialog> newDialog)
        {
            string path = PathOf(url);
            if (!string.IsNullOrEmpty(path)) return path;
            using (FileDialog dialog = newDialog())
                return dialog.ShowDialog(this) == DialogResult.OK ? dialog.FileName : null;
        }

        public void Open_document(ref object strURL, ref bool openEntireDoc)
        {
            string path = PathOrChosen(strURL, () => new OpenFileDialog { Filter = HtmlFiles });
            if (path == null) return;
            string text;
            try { text = File.ReadAllText(path); }
            catch (Exception ex) { RaiseError(2, "Could not open " + path + ": " + ex.Message); return; }
            if (openEntireDoc) SetDocument(TakeTitle(text), TakeBody(text));
            else SetDocument(title, text);
        }

        public void Save_document(ref object strFilename, ref bool bEntireDocument)
        {
            string path = PathOrChosen(strFilename, () => new SaveFileDialog { Filter = HtmlFiles });
            if (path == null) return;
            try { File.WriteAllText(path, bEntireDocument ? allHTML : Body); }
            catch (Exception ex) { RaiseError(3, "Could not save " + path + ": " + ex.Message); }
        }

        /// <summary>
        /// Prints the document's text over as many pages as it takes, the title as the job's name.
        /// </summary>
        public void Print_document()
        {
            using (PrintDocument document = new PrintDocument { DocumentName = title })
            using (PrintDialog dialog = new PrintDialog { Document = document, UseEXDialog = true })
            {
                if (dialog.ShowDialog(this) != DialogResult.OK) return;
                string[] lines = DocumentText.Replace("\r", "").Split('\n');
                int next = 0;
                document.PrintPage += (s, e) =>
                {
                    // The text goes on the page as outlines: Mono places and sizes DrawString's text on a printer page in points.
                    RectangleF page = e.MarginBounds;
                    float y = page.Top;
                    using (GraphicsPath text = new GraphicsPath())
                    {
                        while (next < lines.Length)
                        {
                            float bottom;
                            using (GraphicsPath line = new GraphicsPath())
                            {
                                line.AddString(lines[next], Font.FontFamily, (int)Font.Style, Font.SizeInPoints * 100 / 72, new RectangleF(page.Left, y, page.Width, page.Height), StringFormat.GenericDefault);
                                bottom = Math.Max(line.GetBounds().Bottom, y + Font.GetHeight(e.Graphics));
                                if (bottom > page.Bottom && y > page.Top) break;
                                text.AddPath(line, false);
                            }
                            y = bottom;
                            next++;
                        }
                        e.Graphics.FillPath(Brushes.Black, text);
                    }
                    e.HasMorePages = next < lines.Length;
                };
                try { document.Print(); }
                catch (Exception ex) { RaiseError(4, "Could not print: " + ex.Message); }
            }
        }

        public void cut_document() { surface.Cut(); }
        public void copy_document() { surface.Copy(); }
        public void paste_document() { surface.Paste(); }

        public void undo_document() { Step(-1); }
        public void redo_document() { Step(1); }

        private void Step(int by)
        {
            int pos = historyPos + by;
            if (pos < 0 || pos >= history.Count) return;
            historyPos = pos;
            Show(history[pos]);
            IsDirty = true;
        }

        /// <summary>
        /// Replaces a range of the surface's text as one edit, then selects the given range.
        /// </summary>
        private void Replace(int start, int length, string text, int selStart, int selLength)
        {
            surface.Text = surface.Text.Remove(start, length).Insert(start, text);
            surface.Select(selStart, selLength);
        }

        public string selectText(ref int selStartPos, ref int selLength)
        {
            surface.Select(selStartPos, selLength);
            return surface.SelectedText;
        }

        public object GetCurrentSelection(ref bool hTMLText)
        {
            return hTMLText ? surface.SelectedText : TextOf(surface.SelectedText);
        }

        public void FormatSelection(ref string openingTag, ref string closingTag)
        {
            int start = surface.SelectionStart;
            string selected = surface.SelectedText;
            string wrapped = openingTag + selected + closingTag;
            Replace(start, selected.Length, wrapped, start, wrapped.Length);
        }

        public void InsertAtCursor(ref string hTMLText, ref ed_InsertType insertWhere)
        {
            int start = surface.SelectionStart, length = surface.SelectedText.Length;
            if (insertWhere == ed_InsertType.in_insert_before) Replace(start, 0, hTMLText, start + hTMLText.Length, length);
            else if (insertWhere == ed_InsertType.in_insert_after) Replace(start + length, 0, hTMLText, start + length + hTMLText.Length, 0);
            else Replace(start, length, hTMLText, start + hTMLText.Length, 0);
        }

        private void Wrap(string openingTag, string closingTag) { FormatSelection(ref openingTag, ref closingTag); }

        private void Insert(string html)
        {
            ed_InsertType where = ed_InsertType.in_replace;
            InsertAtCursor(ref html, ref where);
        }

        /// <summary>
        /// In this stub the formatting commands treat the surface as markup text: bold, italic and
        /// underline wrap the selected characters in tags. The real editor instead formats the
        /// selection of its rendered document.
        /// </summary>
        public void bold_document() { Wrap("<B>", "</B>"); }
        public void italic_document() { Wrap("<I>", "</I>"); }
        public void underline_document() { Wrap("<U>", "</U>"); }

        public void Left_Justify() { Justify("left"); }
        public void Center_justify() { Justify("center"); }
        public void Right_justify() { Justify("right"); }

        /// <summary>
        /// Sets the align of the paragraph that holds the selection, or makes the selection a
        /// paragraph of its own.
        /// </summary>
        private void Justify(string align)
        {
            int start = surface.SelectionStart;
            Match paragraph = Regex.Matches(surface.Text, @"<p\b[^>]*>.*?(</p>|(?=<p\b)|$)", Html).Cast<Match>()
                .FirstOrDefault(m => m.Index <= start && start < m.Index + m.Length);
            if (paragraph == null)
            {
                Wrap("<P align=" + align + ">", "</P>");
                return;
            }
            string tag = Regex.Match(paragraph.Value, @"^<p\b[^>]*>", Html).Value;
            string aligned = "<P align=" + align + Regex.Replace(tag.Substring(2), @"\s+align\s*=\s*(""[^""]*""|'[^']*'|[^\s>]+)", "", RegexOptions.IgnoreCase);
            Replace(paragraph.Index, tag.Length, aligned, start + aligned.Length - tag.Length, surface.SelectedText.Length);
        }

        public void numbered_list() { List("OL"); }
        public void unnumbered_list() { List("UL"); }

        private void List(string tag)
        {
            string[] items = Regex.Split(surface.SelectedText, @"<br\s*/?>|\r?\n", RegexOptions.IgnoreCase).Where(i => i.Trim() != "").ToArray();
            Insert("<" + tag + ">" + string.Concat(items.Select(i => "<LI>" + i.Trim() + "</LI>")) + "</" + tag + ">");
        }

        public void insert_HR() { Insert("<HR>"); }

        public void insert_Link()
        {
            string url = Ask("Link URL:", "http://");
            if (url != null) Wrap("<A href=\"" + url + "\">", "</A>");
        }

        public void change_Font()
        {
            using (FontDialog dialog = new FontDialog { Font = Font })
            {
                if (dialog.ShowDialog(this) != DialogResult.OK) return;
                float[] sizes = { 8, 10, 12, 14, 18, 24 };
                int size = sizes.Count(s => dialog.Font.SizeInPoints > s) + 1;
                Wrap("<FONT face=\"" + dialog.Font.Name + "\" size=" + size + ">", "</FONT>");
            }
        }

        /// <summary>
        /// Code view shows and edits the whole document; going back takes title and body out again.
        /// </summary>
        public void show_Code()
        {
            string text = surface.Text;
            if (codeView) title = TakeTitle(text);
            codeView = !codeView;
            Show(codeView ? Compose(text) : TakeBody(text));
            ResetHistory();
        }

        public bool InCodeView() { return codeView; }

        public bool sendCR(ref bool bBR)
        {
            Insert(bBR ? "<BR>" : "<P>");
            return true;
        }

        private void Surface_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Enter || codeView || surface.ReadOnly) return;
            e.Handled = e.SuppressKeyPress = true;
            bool br = useEnterAsBR;
            sendCR(ref br);
        }

        /// <summary>
        /// For a host about to close: disconnects the event sinks and drops the history.
        /// </summary>
        public void CleanUp()
        {
            sinks.Clear();
            ResetHistory();
        }

        private string Ask(string prompt, string value)
        {
            using (Form form = new Form { Name = "Prompt", Text = prompt, ClientSize = new Size(360, 72), FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterParent })
            {
                TextBox box = new TextBox { Name = "Value", Text = value, Dock = DockStyle.Top };
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
                Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Dock = DockStyle.Bottom };
                form.Controls.AddRange(new Control[] { cancel, ok, box });
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                form.ActiveControl = box;
                return form.ShowDialog(this) == DialogResult.OK ? box.Text : null;
            }
        }
    }
}
