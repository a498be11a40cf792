// Stand-in for the component's SFtp class, handed to SSH.NET. Connect checks that the host
// answers; the SSH session is opened by AuthenticatePw, since SSH.NET takes the credentials
// when it connects. Handles from OpenFile name streams kept until CloseHandle.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using Renci.SshNet;
using Renci.SshNet.Sftp;

namespace Chilkat
{
    public class SFtp : ComponentBase
    {
        private string _host;
        private int _port;
        private SftpClient _client;
        private readonly Dictionary<string, Stream> _handles = new Dictionary<string, Stream>();

        public int IdleTimeoutMs { get; set; }
        public int ConnectTimeoutMs { get; set; } = 30000;

        public bool Connect(string domainName, int port)
        {
            return Run("Connect", () =>
            {
                using (TcpClient tcp = new TcpClient())
                {
                    if (!tcp.ConnectAsync(domainName, port).Wait(ConnectTimeoutMs > 0 ? ConnectTimeoutMs : 30000))
                        throw new TimeoutException("no answer from " + domainName + ":" + port);
                }
                _host = domainName;
                _port = port;
            });
        }

        public bool AuthenticatePw(string login, string password)
        {
            return Run("AuthenticatePw", () =>
            {
                _client = new SftpClient(_host, _port, login, password);
                if (ConnectTimeoutMs > 0)
                    _client.ConnectionInfo.Timeout = TimeSpan.FromMilliseconds(ConnectTimeoutMs);
                if (IdleTimeoutMs > 0)
                    _client.OperationTimeout = TimeSpan.FromMilliseconds(IdleTimeoutMs);
                _client.Connect();
            });
        }

        public bool InitializeSftp()
        {
            // This only checks that AuthenticatePw left an open session, because SSH.NET's Connect
            // has already started the SFTP subsystem. The component sends the SFTP initialization
            // at this call.
            return Run("InitializeSftp", () =>
            {
                if (_client == null || !_client.IsConnected)
                    throw new InvalidOperationException("not authenticated");
            });
        }

        public bool RemoveFile(string filename)
        {
            return Run("RemoveFile", () => _client.DeleteFile(filename));
        }

        /// <summary>access: readOnly, writeOnly, readWrite; createDisposition: createNew,
        /// createTruncate, openExisting, openOrCreate, truncateExisting, appendOrCreate.</summary>
        public string OpenFile(string remotePath, string access, string createDisposition)
        {
            return Run("OpenFile", () =>
            {
                FileAccess fileAccess = access == "readOnly" ? FileAccess.Read : access == "writeOnly" ? FileAccess.Write : FileAccess.ReadWrite;
                FileMode mode;
                switch (createDisposition)
                {
                    case "createNew": mode = FileMode.CreateNew; break;
                    case "createTruncate": mode = FileMode.Create; break;
                    case "openOrCreate": mode = FileMode.OpenOrCreate; break;
                    case "truncateExisting": mode = FileMode.Truncate; break;
                    case "appendOrCreate": mode = FileMode.Append; break;
                    default: mode = FileMode.Open; break;
                }
                string handle = Guid.NewGuid().ToString("N");
                _handles[handle] = _client.Open(remotePath, mode, fileAccess);
                return handle;
            }, null);
        }

        public bool UploadFile(string handle, string fromFilename)
        {
            return Run("UploadFile", () =>
            {
                using (FileStream local = File.OpenRead(fromFilename))
                    local.CopyTo(_handles[handle]);
            });
        }

        public bool CloseHandle(string handle)
        {
            return Run("CloseHandle", () =>
            {
                _handles[handle].Dispose();
                _handles.Remove(handle);
            });
        }

        public bool DownloadFileByName(string remoteFilePath, string localFilePath)
        {
            return Run("DownloadFileByName", () =>
            {
                using (FileStream local = File.Create(localFilePath))
                    _client.DownloadFile(remoteFilePath, local);
            });
        }

        /// <summary>Copies the remote tree into localRoot. mode 0 downloads every file; any
        /// other mode only the files missing locally or newer on the server.</summary>
        public bool SyncTreeDownload(string remoteRoot, string localRoot, int mode, bool recurse)
        {
            return Run("SyncTreeDownload", () => Download(remoteRoot, localRoot, mode, recurse));
        }

        private void Download(string remoteDir, string localDir, int mode, bool recurse)
        {
            Directory.CreateDirectory(localDir);
            foreach (ISftpFile entry in _client.ListDirectory(remoteDir))
            {
                if (entry.Name == "." || entry.Name == "..")
                    continue;
                string local = Path.Combine(localDir, entry.Name);
                if (entry.IsDirectory)
                {
                    if (recurse)
                        Download(entry.FullName, local, mode, recurse);
                }
                else if (entry.IsRegularFile)
                {
                    // Every non-zero mode gets this same test (missing locally or newer on the
                    // server). The component gives its modes different rules, such as one that
                    // fetches only missing files.
                    if (mode != 0 && File.Exists(local) && File.GetLastWriteTimeUtc(local) >= entry.LastWriteTimeUtc)
                        continue;
                    using (FileStream stream = File.Create(local))
                        _client.DownloadFile(entry.FullName, stream);
                }
            }
        }

        public override void Dispose()
        {
            foreach (Stream stream in _handles.Values)
                stream.Dispose();
            _handles.Clear();
            if (_client != null)
                _client.Dispose();
        }
    }
}
