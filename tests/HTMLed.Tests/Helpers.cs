/*
 * Provides two disposable fixtures for the tests: an FTP server process on loopback with its own
 * root folder, and a shown form hosting the AxHTMLed wrapper, whose control the tests reach
 * through Control.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Windows.Forms;
using AxlorbeVia;

namespace HTMLed.Tests
{
    /// <summary>
    /// A pyftpdlib server on a free loopback port, in a temporary folder, for one test.
    /// </summary>
    public sealed class FtpServer : IDisposable
    {
        public readonly string Root = Path.Combine(Path.GetTempPath(), "ftp-" + Guid.NewGuid().ToString("N"));
        public readonly int Port;
        private readonly Process process;

        public FtpServer(string user, string password)
        {
            Directory.CreateDirectory(Root);
            // Binding to port 0 lets the system pick a free port, which is read and then released
            // for the server to use.
            TcpListener free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            Port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            process = Process.Start(new ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " + Port + " -w -d \"" + Root + "\" -u " + user + " -P \"" + password + "\"")
                { UseShellExecute = false, RedirectStandardError = true, RedirectStandardOutput = true });
            // The error output is read and dropped, so that pipe does not fill.
            process.ErrorDataReceived += (s, e) => { };
            process.BeginErrorReadLine();
            // Waits up to 100 tries of 100 ms each for the server to accept a connection before
            // giving up.
            for (int i = 0; i < 100; i++)
            {
                try { using (new TcpClient("127.0.0.1", Port)) return; }
                catch (SocketException) { Thread.Sleep(100); }
            }
            throw new InvalidOperationException("The FTP server did not start.");
        }

        public void Dispose()
        {
            try { process.Kill(); } catch (Exception) { }
        }
    }

    /// <summary>
    /// The wrapper on a shown form, with the stand-in control attached.
    /// </summary>
    public sealed class Editor : IDisposable
    {
        public readonly Form Form = new Form();
        public readonly AxHTMLed Ax = new AxHTMLed();

        public Editor()
        {
            Ax.Dock = DockStyle.Fill;
            Form.Controls.Add(Ax);
            Form.Show();
            // Showing the form and pumping messages lets the wrapper create its control before a
            // test touches it.
            Application.DoEvents();
        }

        public lorbeVia.HTMLed Control { get { return (lorbeVia.HTMLed)Ax.GetOcx(); } }

        public void Dispose() { Form.Dispose(); }
    }
}
