// Stand-in for the HTML editor ActiveX control (class id a037de1c-03e9-4bf9-826a-a6f7310b2846),
// which can't be had here. It implements lorbeVia._HTMLed and raises the __HTMLed events through a
// connection point. Its editing surface shows and edits the body HTML as text: the HTML renderer
// is not rebuilt.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace lorbeVia
{
    [Guid("a037de1c-03e9-4bf9-826a-a6f7310b2846")]
    public partial class HTMLed : UserControl, _HTMLed, UCOMIConnectionPointContainer, UCOMIConnectionPoint
    {
        private const RegexOptions Html = RegexOptions.IgnoreCase | RegexOptions.Singleline;
        private readonly Dictionary<int, __HTMLed> sinks = new Dictionary<int, __HTMLed>();
        private int nextCookie;
        private readonly TextBox surface = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, AcceptsTab = true, HideSelection = false };
        private readonly ToolStrip formToolbar, formattingToolbar1, formattingToolbar2;
        private string title = "", originalTitle = "", originalBody = "", hiddenButtons = "";
        private bool codeView, editorEnabled = true, showForm = true, showFormatting1 = true, showFormatting2 = true;
        private int suppress;
        private List<string> history = new List<string> { "" };
        private int historyPos;

        public HTMLed()
        {
            surface.TextChanged += (s, e) => Record();
            surface.KeyDown += Surface_KeyDown;
            surface.KeyPress += (s, e) =>
            {
                int keyCode = e.KeyChar;
                bool shift = (ModifierKeys & Keys.Shift) != 0, control = (ModifierKeys & Keys.Control) != 0;
                Raise(sink => sink.ASCIIKeyPress(ref keyCode, ref shift, ref control));
            };
            Controls.Add(surface);
            formattingToolbar2 = Toolbar("FormattingToolbar2", new Dictionary<string, Action> {
                { "hr", insert_HR }, { "link", insert_Link }, { "image", InsertImageButton },
                { "imageurl", () => { string url = ""; insertImageFromURL(ref url); } }, { "font", change_Font } });
            formattingToolbar1 = Toolbar("FormattingToolbar1", new Dictionary<string, Action> {
                { "bold", bold_document }, { "italic", italic_document }, { "underline", underline_document },
                { "left", Left_Justify }, { "center", Center_justify }, { "right", Right_justify },
                { "numbered", numbered_list }, { "bullets", unnumbered_list } });
            formToolbar = Toolbar("FormToolbar", new Dictionary<string, Action> {
                { "open", () => { object url = null; bool entire = true; Open_document(ref url, ref entire); } },
                { "save", () => { object name = null; bool entire = true; Save_document(ref name, ref entire); } },
                { "print", Print_document }, { "cut", cut_document }, { "copy", copy_document }, { "paste", paste_document },
                { "undo", undo_document }, { "redo", redo_document }, { "spelling", SpellCheck }, { "code", show_Code } });
        }

        private ToolStrip Toolbar(string name, Dictionary<string, Action> buttons)
        {
            ToolStrip bar = new ToolStrip { Name = name, Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden };
            short index = 0;
            foreach (KeyValuePair<string, Action> button in buttons)
            {
                short buttonIndex = index++;
                string buttonName = button.Key;
                Action command = button.Value;
                bar.Items.Add(new ToolStripButton(buttonName, null, (s, e) =>
                {
                    string toolbar = name, clicked = buttonName;
                    short i = buttonIndex;
                    bool cancel = false;
                    Raise(sink => sink.ToolButtonClick(ref toolbar, ref i, ref clicked, ref cancel));
                    if (!cancel) command();
                }) { Name = buttonName });
            }
            Controls.Add(bar);
            return bar;
        }

        private void UpdateToolbars()
        {
            formToolbar.Visible = editorEnabled && showForm;
            formattingToolbar1.Visible = editorEnabled && showFormatting1;
            formattingToolbar2.Visible = editorEnabled && showFormatting2;
            string[] hidden = hiddenButtons.Split(new[] { ',', ';', ' ' }, StringSplitOptions.RemoveEmptyEntries);
            foreach (ToolStrip bar in new[] { formToolbar, formattingToolbar1, formattingToolbar2 })
                foreach (ToolStripItem item in bar.Items)
                    item.Available = !hidden.Contains(item.Name, StringComparer.OrdinalIgnoreCase);
        }

        // ---- events: one connection point, for __HTMLed ----

        private void Raise(Action<__HTMLed> call)
        {
            foreach (__HTMLed sink in sinks.Values.ToArray()) call(sink);
        }

        private void RaiseError(int errNo, string errDesc)
        {
            Raise(sink => sink.Error(ref errNo, ref errDesc));
        }

        public void FindConnectionPoint(ref Guid riid, out UCOMIConnectionPoint ppCP)
        {
            if (riid != typeof(__HTMLed).GUID) throw new COMException("No connection point for " + riid, unchecked((int)0x80040200));
            ppCP = this;
        }

        /// <summary>
        /// A COM connection point container hands back an enumerator of its connection points here.
        /// This stub throws NotSupportedException instead, so the __HTMLed point can be reached
        /// only through FindConnectionPoint.
        /// </summary>
        public void EnumConnectionPoints(out UCOMIEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }

        public void GetConnectionInterface(out Guid pIID) { pIID = typeof(__HTMLed).GUID; }

        public void GetConnectionPointContainer(out UCOMIConnectionPointContainer ppCPC) { ppCPC = this; }

        /// <summary>
        /// In COM, Advise with a sink that lacks the event interface fails with
        /// CONNECT_E_CANNOTCONNECT. In this stub the cast throws InvalidCastException instead.
        /// </summary>
        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = ++nextCookie;
            sinks.Add(pdwCookie, (__HTMLed)pUnkSink);
        }

        /// <summary>
        /// COM's Unadvise fails for a cookie it does not know, but this stub ignores an unknown
        /// cookie.
        /// </summary>
        public void Unadvise(int dwCookie) { sinks.Remove(dwCookie); }

        /// <summary>
        /// A COM connection point enumerates its advised sinks here, but this stub throws
        /// NotSupportedException.
        /// </summary>
        public void EnumConnections(out UCOMIEnumConnections ppEnum) { throw new NotSupportedException(); }

        // ---- the document ----

        private string Body
        {
            get { return codeView ? TakeBody(surface.Text) : surface.Text; }
            set { surface.Text = codeView ? Compose(value) : value; }
        }

        private static string TakeBody(string all)
        {
            Match body = Regex.Match(all, @"<body[^>]*>(.*?)</body>", Html);
            if (body.Success) return body.Groups[1].Value;
            Match head = Regex.Match(all, @"</head>(.*)", Html);
            return head.Success ? Regex.Replace(head.Groups[1].Value, @"</?html[^>]*>", "", Html) : all;
        }

        private static string TakeTitle(string all)
        {
            Match match = Regex.Match(all, @"<title[^>]*>(.*?)</title>", Html);
            return match.Success ? WebUtility.HtmlDecode(match.Groups[1].Value) : "";
        }

        private string Compose(string body)
        {
            string head = "<TITLE>" + WebUtility.HtmlEncode(title) + "</TITLE>";
            if (!string.IsNullOrEmpty(BaseURL)) head += "<BASE href=\"" + BaseURL + "\">";
            if (!string.IsNullOrEmpty(CSSText))
                head += Regex.IsMatch(CSSText, @"^\w+://") ? "<LINK rel=\"stylesheet\" type=\"text/css\" href=\"" + CSSText + "\">"
                    : "<STYLE type=\"text/css\">" + CSSText + "</STYLE>";
            return "<HTML><HEAD>" + head + "</HEAD><BODY>" + body + "</BODY></HTML>";
        }

        private static string TextOf(string html)
        {
            string text = Regex.Replace(html, @"<br\s*/?>|</p>|</li>|</tr>|</div>", "\n", RegexOptions.IgnoreCase);
            return WebUtility.HtmlDecode(Regex.Replace(text, @"<[^>]*>", "", Html));
        }

        /// <summary>
        /// Sets a new document: the history starts again, IsDirty is cleared and RevertToOriginal
        /// comes back here.
        /// </summary>
        private void SetDocument(string newTitle, string body)
        {
            title = originalTitle = newTitle ?? "";
            originalBody = body ?? "";
            Show(codeView ? Compose(originalBody) : originalBody);
            ResetHistory();
            IsDirty = false;
        }

        private void ResetHistory()
        {
            history = new List<string> { surface.Text };
            historyPos = 0;
        }

        private void Show(string text)
        {
            suppress++;
            surface.Text = text;
            surface.Select(text.Length, 0);
            suppress--;
        }

        private void Record()
        {
            if (suppress > 0) return;
            history.RemoveRange(historyPos + 1, history.Count - historyPos - 1);
            history.Add(surface.Text);
            historyPos = history.Count - 1;
            IsDirty = true;
        }

        public string DocumentHTML { get { return Body; } set { SetDocument(title, value); } }

        public string DocumentText
        {
            get { return TextOf(Body).Trim(); }
            set { SetDocument(title, WebUtility.HtmlEncode(value ?? "").Replace("\r\n", "\n").Replace("\n", "<BR>")); }
        }

        public string DocumentTitle { get { return title; } set { title = value ?? ""; if (codeView) Show(Compose(Body)); } }

        public string allHTML
        {
            get { return codeView ? surface.Text : Compose(Body); }
            set { SetDocument(TakeTitle(value ?? ""), TakeBody(value ?? "")); }
        }

        public bool IsDirty { get; set; }

        public void RevertToOriginal() { SetDocument(originalTitle, originalBody); }

        public bool EditorEnabled
        {
            get { return editorEnabled; }
            set { editorEnabled = value; surface.ReadOnly = !value; UpdateToolbars(); }
        }

        public bool showFormToolbar { get { return showForm; } set { showForm = value; UpdateToolbars(); } }
        public bool showFormattingToolbar1 { get { return showFormatting1; } set { showFormatting1 = value; UpdateToolbars(); } }
        public bool showFormattingToolbar2 { get { return showFormatting2; } set { showFormatting2 = value; UpdateToolbars(); } }
        public string HiddenButtons { get { return hiddenButtons; } set { hiddenButtons = value ?? ""; UpdateToolbars(); } }

        public new EdBorderStyle BorderStyle
        {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? EdBorderStyle.None : EdBorderStyle.Solid; }
            set { base.BorderStyle = value == EdBorderStyle.None ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }

        public int hwnd { get { return Handle.ToInt32(); } }

        /// <summary>
        /// No key is valid in this stand-in: every key is refused, and the editor goes on as an
        /// unlicensed copy.
        /// </summary>
        public void setLicenceKey(ref string licKey)
        {
            RaiseError(1, "The licence key is not valid: this is an unlicensed copy of the editor.");
        }

        // ---- settings kept and read back ----
        public string BaseURL { get; set; }
        public string CSSText { get; set; }
        public bool showCSSDropDown { get; set; }
        public bool isAccessContained { get; set; }
        public bool showDocumentBackgroundImage { get; set; }
        public bool CSShttp { get; set; }
        public bool showDOMToolbar { get; set; }
        public EdHighLightStyle SelectionBorderStyle { get; set; }
        public string SelectionBorderColor { get; set; }
        public string SelectionBorderWidth { get; set; }
        public bool HighlightDOMSelection { get; set; }
        public bool HighlightDOMSelectionOnClick { get; set; }
        public string LocalizationFile { get; set; }
        public bool ShowFTPDialog { get; set; }
        public bool relativeURLs { get; set; }
        public bool useEnterAsBR { get; set; }
        public string FTPHost { get; set; }
        public string FTPUser { get; set; }
        public string FTPPassword { get; set; }
        public string FTPInitDir { get; set; }
        public string FTPSaveToURL { get; set; }
        public bool FTPPassive { get; set; }
        public int FTPPort { get; set; } = 21;
        public ed_FTPTransferType FTPTransferType { get; set; } = ed_FTPTransferType.OLE_TRANSFER_BINARY;
        public string FTPProxyServer { get; set; }
        public string FTPProxyBypassList { get; set; }
        public bool FTPActionInProgress { get; set; }
        public bool UploadImages { get; set; }
        public string LocalImageStore { get; set; }
        public clsDirectoryItem DirectoryItem { get; private set; }
    }
}
