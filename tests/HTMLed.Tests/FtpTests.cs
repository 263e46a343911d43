using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using AxlorbeVia;
using lorbeVia;
using Xunit;

namespace HTMLed.Tests
{
    public class FtpAndImages
    {
        /// <summary>
        /// FTPSaveToURL is the web address that uploaded images are given in the document. The
        /// image test expects it followed by the file name.
        /// </summary>
        private static Editor Connected(FtpServer server, string password)
        {
            Editor editor = new Editor();
            editor.Ax.FTPHost = "127.0.0.1";
            editor.Ax.FTPPort = server.Port;
            editor.Ax.FTPUser = "user";
            editor.Ax.FTPPassword = password;
            editor.Ax.FTPPassive = true;
            editor.Ax.FTPInitDir = "www";
            editor.Ax.FTPSaveToURL = "http://site/";
            Directory.CreateDirectory(Path.Combine(server.Root, "www"));
            return editor;
        }

        [Fact]
        public void Ftp_PutListGetAndDelete()
        {
            string local = Path.GetTempFileName(), back = Path.GetTempFileName();
            File.WriteAllText(local, new string('x', 10000));
            using (FtpServer server = new FtpServer("user", "secret"))
            using (Editor editor = Connected(server, "secret"))
            {
                AxHTMLed ax = editor.Ax;
                List<string> log = new List<string>();
                // Each progress event is logged as current/total, with busy appended while
                // FTPActionInProgress is set, so the log shows whether the flag is up during a
                // transfer.
                ax.FTPTransferProgress += (s, e) => log.Add(e.currentBytes + "/" + e.totalBytes + (ax.FTPActionInProgress ? " busy" : ""));
                ax.FTPSuccess += (s, e) => log.Add("ok " + e.iD);
                string remote = "page.txt", other = "other.htm";
                Assert.True(ax.PutFileFTP(ref local, ref remote));
                Assert.True(ax.PutFileFTP(ref local, ref other));
                // Only the first upload's events are checked: the 10000 bytes arrive in steps of
                // 4096, 8192 and 10000, all while busy, then FTPSuccess comes with id 1, and
                // afterwards the flag is down.
                Assert.Equal(new[] { "4096/10000 busy", "8192/10000 busy", "10000/10000 busy", "ok 1" }, log.Take(4));
                Assert.False(ax.FTPActionInProgress);
                // DirectoryItem describes the last file uploaded, here other.htm with its 10000
                // bytes.
                Assert.Equal("other.htm", ax.DirectoryItem.Name);
                Assert.Equal(10000, ax.DirectoryItem.Size);

                Assert.Equal(new[] { "other.htm", "page.txt" }, ax.ListFilesFTP().Select(i => i.Name).OrderBy(n => n));
                // The filter *.TXT still finds page.txt, so matching ignores case, and other.htm
                // is left out.
                string directory = "www", filter = "*.TXT";
                Assert.Equal("page.txt", ax.ListFilesFTP(ref directory, ref filter).Single().Name);

                Assert.True(ax.GetFileFTP(ref back, ref remote));
                Assert.Equal(File.ReadAllText(local), File.ReadAllText(back));
                Assert.True(ax.DeleteFileFTP(ref remote));
                Assert.False(File.Exists(Path.Combine(server.Root, "www", "page.txt")));
            }
        }

        [Fact]
        public void Ftp_WithAFailedLogin_RaisesFtpErrorAndReturnsFalse()
        {
            string local = Path.GetTempFileName(), remote = "page.txt";
            using (FtpServer server = new FtpServer("user", "secret"))
            using (Editor editor = Connected(server, "wrong"))
            {
                List<int> errors = new List<int>();
                editor.Ax.FTPError += (s, e) => errors.Add(e.errNo);
                Assert.False(editor.Ax.PutFileFTP(ref local, ref remote));
                // A refused login gives exactly one FTPError, carrying the server's reply code
                // 530, and the call returns false rather than throwing.
                Assert.Equal(new[] { 530 }, errors);
            }
        }

        [Fact]
        public void CountLocalImages_CountsFileSourcesOnly()
        {
            using (Editor editor = new Editor())
            {
                editor.Ax.DocumentHTML = "<IMG src=\"file:///tmp/a.png\"><img alt=x src='/tmp/b.gif'><IMG src=http://host/c.png><IMG src=\"d.png\"><A href=\"file:///e.png\">";
                Assert.Equal(2, editor.Ax.CountLocalImages());
            }
        }

        [Fact]
        public void Images_InsertLocallyFromAUrlAndWithUpload()
        {
            string image = Path.GetTempFileName();
            File.WriteAllBytes(image, new byte[] { 1, 2, 3 });
            string store = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(store);
            using (FtpServer server = new FtpServer("user", "secret"))
            using (Editor editor = Connected(server, "secret"))
            {
                AxHTMLed ax = editor.Ax;
                List<string> events = new List<string>();
                ax.BeginImageUpload += (s, e) => events.Add("begin");
                ax.EndImageUpload += (s, e) => events.Add("end");
                ax.LocalImageStore = store;
                ax.DocumentHTML = "";
                object path = image;
                // Without UploadImages the file is copied into LocalImageStore, and the IMG points
                // at the copy's file URI, with no upload events.
                ax.Insert_Image_NoFTP(ref path);
                string stored = Path.Combine(store, Path.GetFileName(image));
                Assert.Equal("<IMG src=\"" + new Uri(stored).AbsoluteUri + "\">", ax.DocumentHTML);
                Assert.True(File.Exists(stored));
                Assert.Empty(events);

                string url = "http://host/x.png";
                // A URL is inserted as given, after the image already in the document.
                ax.insertImageFromURL(ref url);
                Assert.EndsWith("<IMG src=\"http://host/x.png\">", ax.DocumentHTML);

                // With UploadImages set, the same file goes to the FTP folder between
                // BeginImageUpload and EndImageUpload, and its src becomes FTPSaveToURL plus the
                // file name. The first, local image is still in the document, so one local image
                // is counted.
                ax.UploadImages = true;
                ax.Insert_Image_NoFTP(ref path);
                Assert.Equal(new[] { "begin", "end" }, events);
                Assert.EndsWith("<IMG src=\"http://site/" + Path.GetFileName(image) + "\">", ax.DocumentHTML);
                Assert.True(File.Exists(Path.Combine(server.Root, "www", Path.GetFileName(image))));
                Assert.Equal(1, ax.CountLocalImages());
            }
        }
    }
}
