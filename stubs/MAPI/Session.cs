// Stands in for Collaboration Data Objects (CDO 1.2, MAPI.Session), a mail host: a session holds
// its default folders, a message is made in the Outbox with its recipients, and a sent message
// (see Send) is written as a text file to the "mail" folder beside this library, in the install
// folder, where it can be read back. There is no address book to pick from.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;

[assembly: InternalsVisibleTo("Redemption")]

namespace MAPI
{
    [ProgId("MAPI.Session")]
    public class Session
    {
        private readonly Dictionary<int, Folder> folders = new Dictionary<int, Folder>();

        public string Version { get { return "1.21"; } }
        public string ProfileName { get; private set; }

        public void Logon(object ProfileName = null, object ProfilePassword = null, object ShowDialog = null, object NewSession = null,
            object ParentWindow = null, object NoMail = null, object ProfileInfo = null)
        {
            this.ProfileName = Convert.ToString(ProfileName ?? ProfileInfo);
        }

        public void Logoff() { }

        /// <summary>CDO's default folder numbers: 1 Inbox, 2 Outbox, 3 Sent Items, 4 Deleted Items.</summary>
        public Folder GetDefaultFolder(int FolderType)
        {
            if (!folders.TryGetValue(FolderType, out var folder)) folders[FolderType] = folder = new Folder(FolderType.ToString("X8"));
            return folder;
        }

        public Folder Outbox { get { return GetDefaultFolder(2); } }

        /// <summary>The picking dialog: this host has no address list, so nobody is picked.</summary>
        public Recipients AddressBook(object Recipients = null, object Title = null, object OneAddress = null, object ForceResolution = null,
            object RecipLists = null, object ToLabel = null, object CcLabel = null, object BccLabel = null, object ParentWindow = null)
        {
            return new Recipients();
        }
    }

    public class Folder
    {
        internal readonly Dictionary<int, object> Props = new Dictionary<int, object>();

        internal Folder(string id)
        {
            ID = id;
            Props[0x0FFF0102] = id; // PR_ENTRYID
            Messages = new Messages();
        }

        public string ID { get; }
        public Messages Messages { get; }
    }

    public class Messages
    {
        private readonly List<Message> items = new List<Message>();

        public Message Add(object Subject = null, object Text = null, object Type = null, object Importance = null)
        {
            var message = new Message { Subject = Convert.ToString(Subject), Text = Convert.ToString(Text) };
            items.Add(message);
            return message;
        }

        public int Count { get { return items.Count; } }
    }

    public class Message
    {
        internal readonly Dictionary<int, object> Props = new Dictionary<int, object>();

        public Recipients Recipients { get; set; } = new Recipients();
        public string Subject { get; set; } = "";
        public string Text { get; set; } = "";
        internal readonly List<string> Attachments = new List<string>();

        /// <summary>Writes the message to a new file in the mail folder.</summary>
        public void Send(object SaveCopy = null, object ShowDialog = null, object ParentWindow = null)
        {
            var dir = Path.Combine(Path.GetDirectoryName(typeof(Message).Assembly.Location), "mail");
            Directory.CreateDirectory(dir);
            var text = new StringBuilder();
            foreach (var kind in new[] { Tuple.Create(1, "To"), Tuple.Create(2, "Cc"), Tuple.Create(3, "Bcc") })
            {
                var names = Recipients.Where(r => r.Type == kind.Item1).Select(r => r.Name).ToArray();
                if (names.Length > 0) text.AppendLine(kind.Item2 + ": " + string.Join("; ", names));
            }
            text.AppendLine("Subject: " + Subject);
            foreach (var file in Attachments) text.AppendLine("Attachment: " + file);
            text.AppendLine().Append(Text);
            var path = Path.Combine(dir, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff-") + Guid.NewGuid().ToString("N").Substring(0, 8) + ".txt");
            File.WriteAllText(path, text.ToString());
        }
    }

    public class Recipients : IEnumerable<Recipient>
    {
        private readonly List<Recipient> items = new List<Recipient>();

        /// <summary>Type: 1 To, 2 Cc, 3 Bcc.</summary>
        public Recipient Add(object Name = null, object Address = null, object Type = null, object EntryID = null)
        {
            var recipient = new Recipient { Name = Convert.ToString(Name), Address = Convert.ToString(Address ?? Name), Type = Type == null ? 1 : Convert.ToInt32(Type) };
            items.Add(recipient);
            return recipient;
        }

        public int Count { get { return items.Count; } }

        /// <summary>Recipient number index, counted from 1.</summary>
        public Recipient this[int index] { get { return items[index - 1]; } }

        public IEnumerator<Recipient> GetEnumerator() { return items.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return items.GetEnumerator(); }
    }

    public class Recipient
    {
        public string Name { get; set; }
        public string Address { get; set; }
        public int Type { get; set; }
    }

    public class Field
    {
        public object Value { get; set; }
    }
}
