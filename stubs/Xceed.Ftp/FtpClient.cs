// Stands in for Xceed FTP for .NET (Xceed.Ftp): the client members the program's FTP tasks call,
// handing the transfers on to FluentFTP.
using System;
using System.IO;
using FluentFTP;

namespace Xceed.Ftp
{
    public static class Licenser
    {
        public static string LicenseKey { get; set; }
    }

    public class FileTransferStatusEventArgs : EventArgs
    {
        public FileTransferStatusEventArgs(int allBytesPercent) { AllBytesPercent = allBytesPercent; }
        public int AllBytesPercent { get; }
    }

    public delegate void FileTransferStatusEventHandler(object sender, FileTransferStatusEventArgs e);

    public class FtpClient
    {
        private string host;
        private int port = 21;
        private FluentFTP.FtpClient client;

        public event FileTransferStatusEventHandler FileTransferStatus;

        public void Connect(string hostName, int port = 21)
        {
            host = hostName;
            this.port = port > 0 ? port : 21;
        }

        /// <summary>Opens the session (connection and login together, as FluentFTP does).</summary>
        public void Login(string userName, string password)
        {
            client = new FluentFTP.FtpClient(host, userName, password, port);
            client.Connect();
        }

        public void ChangeCurrentFolder(string folder)
        {
            client.SetWorkingDirectory(folder);
        }

        public void CreateFolder(string folder)
        {
            client.CreateDirectory(folder);
        }

        public void DeleteFile(string remoteFile)
        {
            client.DeleteFile(remoteFile);
        }

        public void DeleteFolder(string folder, bool recursive)
        {
            if (recursive) client.DeleteDirectory(folder);
            else
            {
                FtpReply reply = client.Execute("RMD " + folder);
                if (!reply.Success) throw new IOException(reply.ErrorMessage);
            }
        }

        public void ReceiveFile(string remoteFile, string localFile)
        {
            if (client.DownloadFile(localFile, remoteFile, FtpLocalExists.Overwrite, FtpVerify.None, Report) != FtpStatus.Success)
                throw new IOException("Could not receive " + remoteFile);
        }

        /// <summary>Sends the local file into the current folder under its own name.</summary>
        public void SendFile(string localFile)
        {
            if (client.UploadFile(localFile, Path.GetFileName(localFile), FtpRemoteExists.Overwrite, false, FtpVerify.None, Report) != FtpStatus.Success)
                throw new IOException("Could not send " + localFile);
        }

        public void Disconnect()
        {
            if (client != null) client.Disconnect();
        }

        private void Report(FtpProgress progress)
        {
            FileTransferStatus?.Invoke(this, new FileTransferStatusEventArgs((int)Math.Max(0, progress.Progress)));
        }
    }
}
