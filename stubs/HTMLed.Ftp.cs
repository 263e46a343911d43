// The editor control stand-in's FTP and image work, through System.Net.FtpWebRequest.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace lorbeVia
{
    public partial class HTMLed
    {
        private const string ImageSource = @"(<img\b[^>]*?\bsrc\s*=\s*)(""[^""]*""|'[^']*'|[^\s>]+)";
        private int ftpId;

        private Uri FtpUri(string directory, string name)
        {
            string path = string.Join("/", new[] { directory, name }.Where(p => !string.IsNullOrEmpty(p)).Select(p => p.Trim('/')));
            return new Uri("ftp://" + FTPHost + ":" + FTPPort + "/" + path);
        }

        /// <summary>
        /// Runs one FTP request: FTPSuccess with the server's reply and true, or FTPError with the
        /// FTP status code (-1 with no reply) and false.
        /// </summary>
        private bool Ftp(Uri uri, string method, bool binary, Action<FtpWebRequest> send, Action<FtpWebResponse> receive)
        {
            FtpWebRequest request = (FtpWebRequest)WebRequest.Create(uri);
            request.Method = method;
            request.Credentials = new NetworkCredential(FTPUser, FTPPassword);
            request.UsePassive = FTPPassive;
            request.UseBinary = binary;
            request.KeepAlive = false;
            FTPActionInProgress = true;
            try
            {
                if (send != null) send(request);
                using (FtpWebResponse response = (FtpWebResponse)request.GetResponse())
                {
                    if (receive != null) receive(response);
                    int id = ++ftpId;
                    string message = response.StatusDescription.TrimEnd('\r', '\n');
                    Raise(sink => sink.FTPSuccess(ref id, ref message));
                }
                return true;
            }
            catch (Exception ex)
            {
                FtpWebResponse response = ex is WebException ? ((WebException)ex).Response as FtpWebResponse : null;
                int errNo = response != null ? (int)response.StatusCode : -1;
                string errDesc = ex.Message;
                Raise(sink => sink.FTPError(ref errNo, ref errDesc));
                return false;
            }
            finally
            {
                FTPActionInProgress = false;
            }
        }

        private void Progress(int currentBytes, int totalBytes)
        {
            Raise(sink => sink.FTPTransferProgress(ref currentBytes, ref totalBytes));
        }

        private bool Put(string localFile, string remoteFile, bool binary)
        {
            return Ftp(FtpUri(FTPInitDir, remoteFile), WebRequestMethods.Ftp.UploadFile, binary, request =>
            {
                byte[] data = File.ReadAllBytes(localFile);
                request.ContentLength = data.Length;
                using (Stream stream = request.GetRequestStream())
                {
                    for (int sent = 0; sent < data.Length;)
                    {
                        int count = Math.Min(4096, data.Length - sent);
                        stream.Write(data, sent, count);
                        sent += count;
                        Progress(sent, data.Length);
                    }
                }
                DirectoryItem = new clsDirectoryItem { Name = remoteFile, Size = data.Length };
            }, null);
        }

        public bool PutFileFTP(ref string localFile, ref string remoteFile)
        {
            return Put(localFile, remoteFile, FTPTransferType != ed_FTPTransferType.OLE_TRANSFER_ASCII);
        }

        public bool GetFileFTP(ref string localFile, ref string remoteFile)
        {
            string local = localFile, remote = remoteFile;
            return Ftp(FtpUri(FTPInitDir, remote), WebRequestMethods.Ftp.DownloadFile, FTPTransferType != ed_FTPTransferType.OLE_TRANSFER_ASCII, null, response =>
            {
                int total = (int)Math.Max(response.ContentLength, 0), received = 0;
                byte[] buffer = new byte[4096];
                using (Stream stream = response.GetResponseStream())
                using (FileStream file = File.Create(local))
                {
                    for (int count; (count = stream.Read(buffer, 0, buffer.Length)) > 0;)
                    {
                        file.Write(buffer, 0, count);
                        received += count;
                        Progress(received, Math.Max(total, received));
                    }
                }
                DirectoryItem = new clsDirectoryItem { Name = remote, Size = received };
            });
        }

        public bool DeleteFileFTP(ref string remoteFile)
        {
            return Ftp(FtpUri(FTPInitDir, remoteFile), WebRequestMethods.Ftp.DeleteFile, true, null, null);
        }

        /// <summary>
        /// Lists the files of a remote folder (FTPInitDir when none is given) that match the
        /// filter's wildcards (every file when there is no filter).
        /// </summary>
        public clsDirectoryList ListFilesFTP(ref string remoteDirectory, ref string filter)
        {
            clsDirectoryList list = new clsDirectoryList();
            string directory = string.IsNullOrEmpty(remoteDirectory) ? FTPInitDir : remoteDirectory;
            Regex match = new Regex("^" + Regex.Escape(string.IsNullOrEmpty(filter) ? "*" : filter).Replace(@"\*", ".*").Replace(@"\?", ".") + "$", RegexOptions.IgnoreCase);
            Ftp(FtpUri(directory, "/"), WebRequestMethods.Ftp.ListDirectoryDetails, false, null, response =>
            {
                using (StreamReader reader = new StreamReader(response.GetResponseStream()))
                {
                    for (string line; (line = reader.ReadLine()) != null;)
                    {
                        string[] fields = line.Split(new[] { ' ' }, 9, StringSplitOptions.RemoveEmptyEntries);
                        if (fields.Length < 9 || line.StartsWith("d") || !match.IsMatch(fields[8])) continue;
                        list.Add(new clsDirectoryItem { Name = fields[8], Size = long.Parse(fields[4]) });
                    }
                }
            });
            return list;
        }

        // ---- images ----

        private static string LocalFile(string src)
        {
            src = src.Trim('"', '\'');
            Uri uri;
            if (Uri.TryCreate(src, UriKind.Absolute, out uri) && !Path.IsPathRooted(src)) return uri.IsFile ? uri.LocalPath : null;
            return Path.IsPathRooted(src) ? src : null;
        }

        public int CountLocalImages()
        {
            return Regex.Matches(Body, ImageSource, Html).Cast<Match>().Count(m => LocalFile(m.Groups[2].Value) != null);
        }

        private bool UploadImage(string localFile)
        {
            return Put(localFile, Path.GetFileName(localFile), true);
        }

        /// <summary>
        /// Uploads every local image and points its src at FTPSaveToURL; returns how many it uploaded.
        /// </summary>
        public int UploadAllImages()
        {
            int uploaded = 0;
            Raise(sink => sink.BeginImageUpload());
            string body = Regex.Replace(Body, ImageSource, m =>
            {
                string local = LocalFile(m.Groups[2].Value);
                if (local == null || !UploadImage(local)) return m.Value;
                uploaded++;
                return m.Groups[1].Value + "\"" + FTPSaveToURL + Path.GetFileName(local) + "\"";
            }, Html);
            Raise(sink => sink.EndImageUpload());
            if (uploaded > 0) Body = body;
            return uploaded;
        }

        private void InsertImage(object localImagePath, bool upload)
        {
            string path = PathOrChosen(localImagePath, () => new OpenFileDialog { Filter = "Images (*.gif;*.jpg;*.jpeg;*.png;*.bmp)|*.gif;*.jpg;*.jpeg;*.png;*.bmp|All files (*.*)|*.*" });
            if (path == null) return;
            string stored = Path.GetFullPath(Path.Combine(LocalImageStore ?? "", Path.GetFileName(path)));
            try { if (Path.GetFullPath(path) != stored) File.Copy(path, stored, true); }
            catch (Exception ex) { RaiseError(5, "Could not store the image " + path + ": " + ex.Message); return; }
            string src = new Uri(stored).AbsoluteUri;
            if (upload)
            {
                Raise(sink => sink.BeginImageUpload());
                if (UploadImage(stored)) src = FTPSaveToURL + Path.GetFileName(stored);
                Raise(sink => sink.EndImageUpload());
            }
            Insert("<IMG src=\"" + src + "\">");
        }

        public void Insert_Image_NoFTP(ref object localImagePath) { InsertImage(localImagePath, UploadImages); }

        public void Insert_Image(ref object localImagePath) { InsertImage(localImagePath, true); }

        private void InsertImageButton()
        {
            object path = null;
            if (UploadImages) Insert_Image(ref path);
            else Insert_Image_NoFTP(ref path);
        }

        public void insertImageFromURL(ref string imageURL)
        {
            string url = string.IsNullOrEmpty(imageURL) ? Ask("Image URL:", "http://") : imageURL;
            if (url != null) Insert("<IMG src=\"" + url + "\">");
        }
    }
}
