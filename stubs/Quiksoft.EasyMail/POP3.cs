// Stands in for Quiksoft EasyMail .NET POP3 (Quiksoft.EasyMail.POP3): connect, login, count,
// download and delete, handing the real work on to MailKit's POP3 client.
using System;
using System.IO;
using MailKit.Net.Pop3;
using MailKit.Security;

namespace Quiksoft.EasyMail.POP3
{
    public static class License
    {
        public static string Key { get; set; }
    }

    [Flags]
    public enum AuthMode { PlainText = 1, APOP = 2, AuthLogin = 4 }

    public class POP3AuthenticationException : Exception
    {
        public POP3AuthenticationException(string message, Exception inner) : base(message, inner) { }
    }

    public class POP3
    {
        private readonly Pop3Client client = new Pop3Client();

        public void Connect(string server, int port = 110)
        {
            client.Connect(server, port, SecureSocketOptions.None);
        }

        /// <summary>Logs in with the asked ways only: APOP, SASL LOGIN/PLAIN, or USER/PASS.</summary>
        public void Login(string user, string password, AuthMode mode)
        {
            if ((mode & AuthMode.APOP) == 0) client.AuthenticationMechanisms.Remove("APOP");
            if ((mode & AuthMode.AuthLogin) == 0)
                client.AuthenticationMechanisms.RemoveWhere(m => m != "APOP");
            try
            {
                client.Authenticate(user, password);
            }
            catch (AuthenticationException ex)
            {
                throw new POP3AuthenticationException(ex.Message, ex);
            }
        }

        public int GetMessageCount()
        {
            return client.GetMessageCount();
        }

        /// <summary>Writes message number index (from 1) to the stream as it is on the server.</summary>
        public void DownloadMessage(int index, Stream destination)
        {
            using (Stream raw = client.GetStream(index - 1))
                raw.CopyTo(destination);
        }

        /// <summary>Marks message number index (from 1); it is removed when the session ends.</summary>
        public void DeleteMessage(int index)
        {
            client.DeleteMessage(index - 1);
        }

        public void Disconnect()
        {
            if (client.IsConnected) client.Disconnect(true);
        }
    }
}
