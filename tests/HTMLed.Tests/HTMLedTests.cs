/*
 * Tests the AxHTMLed wrapper and its event plumbing, then the document model behind it.
 * WrapperAndEvents checks the wrapper before a control is attached, adding and removing handlers
 * on the __HTMLed connection point, cancelling a toolbar command, and the toolbar and look
 * settings. Document covers loading, saving, reverting, formatting, code view and undo. Each test
 * gets a shown editor from Helpers and disposes it at the end. Selections are given as offsets
 * into the body HTML, not into the visible text.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AxlorbeVia;
using lorbeVia;
using Xunit;

namespace HTMLed.Tests
{
    public class WrapperAndEvents
    {
        [Fact]
        public void Wrapper_WithNoControlAttached_ThrowsInvalidActiveXState()
        {
            AxHTMLed ax = new AxHTMLed();
            Assert.Throws<AxlorbeVia.AxHost.InvalidActiveXStateException>(() => ax.DocumentHTML);
            Assert.Throws<AxlorbeVia.AxHost.InvalidActiveXStateException>(() => ax.bold_document());
        }

        [Fact]
        public void EventProvider_AddsRaisesAndRemovesHandlersOnTheConnectionPoint()
        {
            using (Editor editor = new Editor())
            {
                List<string> seen = new List<string>();
                lorbeVia.__HTMLed_ErrorEventHandler first = (ref int no, ref string desc) => seen.Add("first " + no);
                lorbeVia.__HTMLed_ErrorEventHandler second = (ref int no, ref string desc) => seen.Add("second " + no);
                __HTMLed_EventProvider provider = new __HTMLed_EventProvider(editor.Control);
                // Removing a handler that was never added does no harm. The handlers added
                // afterwards are called in the order they were added.
                provider.remove_Error(first);
                provider.add_Error(first);
                provider.add_Error(second);
                string key = "any";
                // setLicenceKey refuses every key with Error number 1, which gives the test an
                // event it can raise on demand.
                editor.Ax.setLicenceKey(ref key);
                Assert.Equal(new[] { "first 1", "second 1" }, seen);

                provider.remove_Error(first);
                seen.Clear();
                editor.Ax.setLicenceKey(ref key);
                Assert.Equal(new[] { "second 1" }, seen);

                // The last removal unadvises, then Marshal.ReleaseComObject throws for a managed
                // connection point under Mono.
                Record.Exception(new Action(() => provider.remove_Error(second)));
                seen.Clear();
                editor.Ax.setLicenceKey(ref key);
                Assert.Empty(seen);
                provider.Dispose();
            }
        }

        [Fact]
        public void ToolButtonClick_CancelStopsTheCommand()
        {
            using (Editor editor = new Editor())
            {
                editor.Ax.DocumentHTML = "word";
                // Offsets 0 and 4 select the whole word, so a bold command that ran would change
                // the HTML.
                int start = 0, length = 4;
                editor.Ax.selectText(ref start, ref length);
                List<string> clicks = new List<string>();
                // Setting cancel in the handler is what stops the command. The handler receives
                // the toolbar name, the button's index on its bar and the button's name.
                editor.Ax.ToolButtonClick += (s, e) => { clicks.Add(e.toolbar + " " + e.index + " " + e.buttonName); e.cancel = true; };
                Button("bold", editor).PerformClick();
                // bold is the first button of FormattingToolbar1, so its index is 0. The unchanged
                // HTML shows that the command never ran.
                Assert.Equal(new[] { "FormattingToolbar1 0 bold" }, clicks);
                Assert.Equal("word", editor.Ax.DocumentHTML);
            }
        }

        internal static ToolStripItem Button(string name, Editor editor)
        {
            // Searches every toolbar of the control and takes the first item with that name,
            // throwing if none matches.
            return editor.Control.Controls.OfType<ToolStrip>().SelectMany(t => t.Items.Cast<ToolStripItem>()).First(i => i.Name == name);
        }

        [Fact]
        public void ToolbarsAndLook_FollowTheirSettings()
        {
            using (Editor editor = new Editor())
            {
                AxHTMLed ax = editor.Ax;
                ax.showFormattingToolbar2 = false;
                ax.HiddenButtons = "bold,print";
                // The control adds its bars in the order FormattingToolbar2, FormattingToolbar1,
                // FormToolbar, so reversing puts FormToolbar first. Only the second formatting bar
                // is hidden.
                Assert.Equal(new[] { true, true, false }, editor.Control.Controls.OfType<ToolStrip>().Reverse().Select(t => t.Visible));
                // HiddenButtons hides bold by name, while italic on the same bar stays available.
                Assert.False(Button("bold", editor).Available);
                Assert.True(Button("italic", editor).Available);
                ax.BorderStyle = EdBorderStyle.Solid;
                Assert.Equal(BorderStyle.FixedSingle, ((UserControl)editor.Control).BorderStyle);
                Assert.Equal(editor.Control.Handle.ToInt32(), ax.hwnd);
                // These settings have no visible effect and are checked only to read back what was
                // written.
                ax.SelectionBorderStyle = EdHighLightStyle.edDotted;
                ax.FTPProxyServer = "proxy";
                ax.showDOMToolbar = true;
                Assert.Equal(EdHighLightStyle.edDotted, ax.SelectionBorderStyle);
                Assert.Equal("proxy", ax.FTPProxyServer);
                Assert.True(ax.showDOMToolbar);
            }
        }
    }

    public class Document
    {
        /// <summary>
        /// Each call gives a path in its own new temporary folder, so the files of one test never
        /// meet those of another.
        /// </summary>
        private static string Temp(string name)
        {
            string folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            return Path.Combine(folder, name);
        }

        [Fact]
        public void Document_PropertiesOpenSaveAndRevert()
        {
            using (Editor editor = new Editor())
            {
                AxHTMLed ax = editor.Ax;
                ax.CSSText = "P { color: red }";
                // Setting allHTML splits the page. The title is decoded from T &amp; U, and the
                // body keeps its inner HTML without the BODY attributes. The text view turns BR
                // into a newline and &lt; into <.
                ax.allHTML = "<html><head><title>T &amp; U</title></head><body bgcolor=white><P>a&lt;b<BR>c</P></body></html>";
                Assert.Equal("T & U", ax.DocumentTitle);
                Assert.Equal("<P>a&lt;b<BR>c</P>", ax.DocumentHTML);
                Assert.Equal("a<b\nc", ax.DocumentText);
                // CSSText does not start like a URL, so it is written back as an inline STYLE
                // block rather than a LINK.
                Assert.Contains("<STYLE type=\"text/css\">P { color: red }</STYLE>", ax.allHTML);
                // Loading a document is not an edit, so IsDirty stays false until bold_document
                // changes it.
                Assert.False(ax.IsDirty);

                ax.bold_document();
                Assert.True(ax.IsDirty);
                ax.RevertToOriginal();
                Assert.Equal("<P>a&lt;b<BR>c</P>", ax.DocumentHTML);
                Assert.False(ax.IsDirty);

                object body = Temp("body.inc"), whole = Temp("whole.html");
                // With entire false only the body is saved, and with entire true the whole page is
                // saved. Opening that whole-page file by its file URL therefore brings back the
                // title as well.
                bool entire = false;
                ax.Save_document(ref body, ref entire);
                Assert.Equal(ax.DocumentHTML, File.ReadAllText((string)body));
                entire = true;
                ax.Save_document(ref whole, ref entire);
                object url = new Uri((string)whole).AbsoluteUri;
                ax.DocumentHTML = "";
                ax.DocumentTitle = "";
                ax.Open_document(ref url, ref entire);
                Assert.Equal("T & U", ax.DocumentTitle);
                Assert.Equal("<P>a&lt;b<BR>c</P>", ax.DocumentHTML);
                entire = false;
                // Opening the body-only file with entire false loads its contents as the body.
                ax.Open_document(ref body, ref entire);
                Assert.Equal("<P>a&lt;b<BR>c</P>", ax.DocumentHTML);
            }
        }

        [Fact]
        public void OpenDocument_OfAFileThatCantBeRead_RaisesError()
        {
            using (Editor editor = new Editor())
            {
                List<string> errors = new List<string>();
                editor.Ax.Error += (s, e) => errors.Add(e.errDesc);
                editor.Ax.DocumentHTML = "kept";
                object missing = Temp("none.html");
                bool entire = true;
                // Opening a missing file raises Error with a description that starts with Could
                // not open and the path. The document is left as it was.
                editor.Ax.Open_document(ref missing, ref entire);
                Assert.StartsWith("Could not open " + missing, errors.Single());
                Assert.Equal("kept", editor.Ax.DocumentHTML);
            }
        }

        [Fact]
        public void Formatting_WrapsAlignsListsAndInserts()
        {
            using (Editor editor = new Editor())
            {
                AxHTMLed ax = editor.Ax;
                // select wraps selectText and returns the selected text.
                Func<int, int, string> select = (start, length) => ax.selectText(ref start, ref length);
                ax.DocumentHTML = "one two";
                // Offsets 4 to 7 of one two cover two. After it is italicised, 0 to 3 is still
                // one, because the new tags come after it.
                Assert.Equal("two", select(4, 3));
                ax.italic_document();
                select(0, 3);
                ax.underline_document();
                Assert.Equal("<U>one</U> <I>two</I>", ax.DocumentHTML);

                ax.DocumentHTML = "<P class=x align=left>para</P>rest";
                // Offset 24 falls inside para, so Center_justify rewrites the align of the
                // enclosing P and puts it before class. The new start tag is 24 characters long,
                // so offset 32 is the start of rest, which has no P and is wrapped in a new one.
                select(24, 1);
                ax.Center_justify();
                Assert.Equal("<P align=center class=x>para</P>rest", ax.DocumentHTML);
                select(32, 2);
                ax.Right_justify();
                Assert.Equal("<P align=center class=x>para</P><P align=right>re</P>st", ax.DocumentHTML);

                ax.DocumentHTML = "a<BR>b<br/>c";
                // The twelve characters cover a, b and c along with both BR forms, and each BR
                // becomes an item boundary.
                select(0, 12);
                ax.numbered_list();
                Assert.Equal("<OL><LI>a</LI><LI>b</LI><LI>c</LI></OL>", ax.DocumentHTML);
                // Offsets 0 to 4 cover only the <OL> tag, and the unnumbered list wraps it as it
                // stands, tag and all.
                select(0, 4);
                ax.unnumbered_list();
                Assert.StartsWith("<UL><LI><OL></LI></UL>", ax.DocumentHTML);

                ax.DocumentHTML = "ab";
                // A zero-length selection at 1 is a caret between a and b. The HR, the BR from
                // sendCR(true) and the P from sendCR(false) are inserted there in turn.
                select(1, 0);
                ax.insert_HR();
                bool br = true, paragraph = false;
                Assert.True(ax.sendCR(ref br));
                ax.sendCR(ref paragraph);
                Assert.Equal("a<HR><BR><P>b", ax.DocumentHTML);
                ax.useEnterAsBR = true;
                Assert.True(ax.useEnterAsBR);
            }
        }

        [Fact]
        public void CodeView_EditsTheWholeDocumentAndTakesTitleAndBodyBack()
        {
            using (Editor editor = new Editor())
            {
                AxHTMLed ax = editor.Ax;
                ax.DocumentTitle = "Old";
                ax.DocumentHTML = "body";
                // show_Code switches to code view, where the surface holds the whole page and
                // matches allHTML.
                ax.show_Code();
                Assert.True(ax.InCodeView());
                TextBox surface = editor.Control.Controls.OfType<TextBox>().Single();
                Assert.Equal(ax.allHTML, surface.Text);
                // In code view DocumentHTML reads the body out of whatever text the surface holds.
                surface.Text = "<HTML><HEAD><TITLE>New</TITLE></HEAD><BODY>changed</BODY></HTML>";
                Assert.Equal("changed", ax.DocumentHTML);
                // Switching back takes the new title from the page and leaves only the body on the
                // surface. The typing has made the document dirty.
                ax.show_Code();
                Assert.False(ax.InCodeView());
                Assert.Equal("New", ax.DocumentTitle);
                Assert.Equal("changed", surface.Text);
                Assert.True(ax.IsDirty);
            }
        }

        [Fact]
        public void UndoRedo_GoSeveralStepsAndANewEditDropsRedo()
        {
            using (Editor editor = new Editor())
            {
                AxHTMLed ax = editor.Ax;
                ax.DocumentHTML = "a";
                int start = 0, length = 1;
                ax.selectText(ref start, ref length);
                ax.bold_document();
                ax.selectText(ref start, ref length);
                ax.italic_document();
                // Bold and italic are one undo step each, so two undos return to the plain a, and
                // a redo brings back the bold.
                ax.undo_document();
                ax.undo_document();
                Assert.Equal("a", ax.DocumentHTML);
                ax.redo_document();
                Assert.Equal("<B>a</B>", ax.DocumentHTML);
                start = 0; length = 8;
                ax.selectText(ref start, ref length);
                // Underlining after an undo drops the italic step that could have been redone, so
                // this redo changes nothing.
                ax.underline_document();
                ax.redo_document();
                Assert.Equal("<U><B>a</B></U>", ax.DocumentHTML);
                // The test expects the undo that follows CleanUp to leave the document unchanged.
                ax.CleanUp();
                ax.undo_document();
                Assert.Equal("<U><B>a</B></U>", ax.DocumentHTML);
            }
        }
    }
}
