// Stands in for Quiksoft EasyMail .NET SMTP (Quiksoft.EasyMail.SMTP): the members the program calls,
// handing the real work on to MailKit/MimeKit, so the message is built and sent for real.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using MailKit;
using MailKit.Net.Smtp;
using MailKit.Security;
using MimeKit;

namespace Quiksoft.EasyMail.SMTP
{
    public static class License
    {
        public static string Key { get; set; }
    }

    public enum SMTPAuthMode { AuthNone = 0, AuthLogin = 1 }

    public enum RecipientType { To = 0, MessageTo = 0, CC = 1, BCC = 2 }

    public enum BodyPartFormat { Plain = 0, Text = 0, HTML = 1 }

    public enum ImportBodyFlags { Default = 0 }

    public delegate void SMTPStatusEventHandler(long TotalSent, long TotalSize);

    public class SMTPServer
    {
        public SMTPServer() { }
        public SMTPServer(string name) { Name = name; }
        public string Name { get; set; }
        public int Port { get; set; } = 25;
        public string Account { get; set; } = "";
        public string Password { get; set; } = "";
        public SMTPAuthMode AuthMode { get; set; } = SMTPAuthMode.AuthNone;
        /// <summary>Seconds.</summary>
        public int Timeout { get; set; } = 30;
    }

    public class SMTPServers : List<SMTPServer> { }

    public class SMTP
    {
        public SMTPServers SMTPServers { get; } = new SMTPServers();
        public event SMTPStatusEventHandler SMTPStatus;

        /// <summary>Sends through the first server that takes the message; the last failure is thrown.</summary>
        public void Send(EmailMessage message)
        {
            if (SMTPServers.Count == 0) throw new InvalidOperationException("No SMTP server was given.");
            MimeMessage mime = message.ToMime();
            Exception last = null;
            foreach (SMTPServer server in SMTPServers)
            {
                try
                {
                    using (var client = new SmtpClient())
                    {
                        client.Timeout = (server.Timeout > 0 ? server.Timeout : 30) * 1000;
                        client.Connect(server.Name, server.Port, SecureSocketOptions.None);
                        if (server.AuthMode == SMTPAuthMode.AuthLogin && !string.IsNullOrEmpty(server.Account))
                            client.Authenticate(server.Account, server.Password ?? "");
                        client.Send(mime, default(System.Threading.CancellationToken), new Progress(this));
                        client.Disconnect(true);
                    }
                    return;
                }
                catch (Exception ex) { last = ex; }
            }
            throw last;
        }

        public void Reset()
        {
            SMTPServers.Clear();
        }

        private class Progress : ITransferProgress
        {
            private readonly SMTP owner;
            public Progress(SMTP owner) { this.owner = owner; }
            public void Report(long bytesTransferred, long totalSize) { owner.SMTPStatus?.Invoke(bytesTransferred, totalSize); }
            public void Report(long bytesTransferred) { owner.SMTPStatus?.Invoke(bytesTransferred, bytesTransferred); }
        }
    }

    public class Address
    {
        public string Email { get; set; } = "";
        public string Name { get; set; } = "";
    }

    public class Recipient : Address
    {
        public RecipientType Type { get; set; }
    }

    public class Recipients : List<Recipient>
    {
        public void Add(string email, string name = "", RecipientType type = RecipientType.To)
        {
            Add(new Recipient { Email = email, Name = name ?? "", Type = type });
        }
    }

    public class BodyPart
    {
        public BodyPart() { }
        public BodyPart(string body, BodyPartFormat format) { Body = body; Format = format; }
        public string Body { get; set; } = "";
        public BodyPartFormat Format { get; set; }
    }

    public class BodyParts : List<BodyPart>
    {
        public void Add(string body, BodyPartFormat format) { Add(new BodyPart(body, format)); }
    }

    public class Attachments : List<string> { }

    public class EmailMessage
    {
        public Address From { get; } = new Address();
        public string ReplyTo { get; set; } = "";
        public string Subject { get; set; } = "";
        public Recipients Recipients { get; } = new Recipients();
        public BodyParts BodyParts { get; } = new BodyParts();
        public Attachments Attachments { get; } = new Attachments();
        public Encoding CharsetEncoding { get; set; }
        private readonly List<string> embedded = new List<string>();

        /// <summary>Takes an HTML file as the body; the local images it names go with it as related parts.</summary>
        public void ImportBody(string fileName, BodyPartFormat format, ImportBodyFlags flags)
        {
            string text = File.ReadAllText(fileName);
            if (format == BodyPartFormat.HTML)
            {
                string folder = Path.GetDirectoryName(Path.GetFullPath(fileName));
                text = Regex.Replace(text, "(src\\s*=\\s*[\"'])([^\"':]+)([\"'])", m =>
                {
                    string image = Path.Combine(folder, m.Groups[2].Value.Replace('\\', Path.DirectorySeparatorChar));
                    if (!File.Exists(image)) return m.Value;
                    embedded.Add(image);
                    return m.Groups[1].Value + "cid:image" + (embedded.Count - 1) + m.Groups[3].Value;
                }, RegexOptions.IgnoreCase);
            }
            BodyParts.Add(text, format);
        }

        internal MimeMessage ToMime()
        {
            var mime = new MimeMessage();
            mime.From.Add(new MailboxAddress(From.Name ?? "", From.Email ?? ""));
            if (!string.IsNullOrEmpty(ReplyTo)) mime.ReplyTo.Add(MailboxAddress.Parse(ReplyTo));
            foreach (Recipient r in Recipients)
            {
                var box = new MailboxAddress(r.Name ?? "", r.Email);
                if (r.Type == RecipientType.CC) mime.Cc.Add(box);
                else if (r.Type == RecipientType.BCC) mime.Bcc.Add(box);
                else mime.To.Add(box);
            }
            Encoding charset = CharsetEncoding ?? Encoding.UTF8;
            mime.Headers.Replace(HeaderId.Subject, charset, Subject ?? "");

            var texts = new Multipart("alternative");
            foreach (BodyPart part in BodyParts)
            {
                var text = new TextPart(part.Format == BodyPartFormat.HTML ? "html" : "plain");
                text.SetText(charset, part.Body ?? "");
                texts.Add(text);
            }
            if (texts.Count == 0) texts.Add(new TextPart("plain") { Text = "" });
            MimeEntity body = texts.Count == 1 ? texts[0] : texts;
            if (embedded.Count > 0)
            {
                var related = new MultipartRelated { body };
                for (int i = 0; i < embedded.Count; i++)
                {
                    related.Add(new MimePart(MimeTypes.GetMimeType(embedded[i]))
                    {
                        Content = new MimeContent(new MemoryStream(File.ReadAllBytes(embedded[i]))),
                        ContentId = "image" + i,
                        ContentDisposition = new ContentDisposition(ContentDisposition.Inline),
                        ContentTransferEncoding = ContentEncoding.Base64,
                        FileName = Path.GetFileName(embedded[i])
                    });
                }
                body = related;
            }
            if (Attachments.Count > 0)
            {
                var mixed = new Multipart("mixed") { body };
                foreach (string file in Attachments)
                {
                    mixed.Add(new MimePart(MimeTypes.GetMimeType(file))
                    {
                        Content = new MimeContent(new MemoryStream(File.ReadAllBytes(file))),
                        ContentDisposition = new ContentDisposition(ContentDisposition.Attachment),
                        ContentTransferEncoding = ContentEncoding.Base64,
                        FileName = Path.GetFileName(file)
                    });
                }
                body = mixed;
            }
            mime.Body = body;
            return mime;
        }
    }
}
