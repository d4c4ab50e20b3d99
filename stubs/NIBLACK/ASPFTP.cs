// Stands in for the ASPFTP component (NIBLACK.ASPFTP) that uploads a report to an FTP server,
// handing the transfer on to FluentFTP.
using System;
using FluentFTP;

namespace NIBLACK
{
    public class ASPFTP
    {
        private FtpClient client;

        public string sServerName { get; set; } = "";
        public string sUserID { get; set; } = "";
        public string sPassword { get; set; } = "";
        /// <summary>As the WinInet transfer types: 1 ASCII, 2 binary.</summary>
        public int lTransferType { get; set; } = 2;
        public string sError { get; private set; } = "";
        public string sErrorDesc { get; private set; } = "";

        public bool bConnect()
        {
            return Run(() =>
            {
                client = new FtpClient(sServerName, sUserID, sPassword);
                client.Connect();
            });
        }

        public bool bSetCurrentDir(string dir)
        {
            return Run(() => client.SetWorkingDirectory(dir));
        }

        public bool bPutFile(string localFile, string remoteFile)
        {
            return Run(() =>
            {
                client.Config.UploadDataType = lTransferType == 1 ? FtpDataType.ASCII : FtpDataType.Binary;
                if (client.UploadFile(localFile, remoteFile) != FtpStatus.Success)
                    throw new Exception("Could not put " + remoteFile);
            });
        }

        private bool Run(Action action)
        {
            try
            {
                action();
                return true;
            }
            catch (Exception ex)
            {
                sError = ex.Message;
                sErrorDesc = ex.InnerException != null ? ex.InnerException.Message : "";
                return false;
            }
        }
    }
}
