// Stands in for Redemption (SafeMailItem, MAPIUtils), the mail host's safe wrapper: SafeMailItem
// sets the text, subject and attachments of the CDO message given as its Item and sends it, which
// writes it to a file through the MAPI stand-in; MAPIUtils reads and sets one property of a
// message or folder. Nothing waits in an outbox, so DeliverNow and Cleanup have nothing to do.
using System;
using System.Collections.Generic;

namespace Redemption
{
    public class SafeMailItem
    {
        private readonly Dictionary<int, object> fields = new Dictionary<int, object>();
        private MAPI.Message message;

        public object Item
        {
            get { return message; }
            set
            {
                message = (MAPI.Message)value;
                foreach (var field in fields) message.Props[field.Key] = field.Value;
            }
        }

        public Fields Fields { get { return new Fields(message == null ? fields : message.Props); } }

        public string Subject
        {
            get { return Message.Subject; }
            set { Message.Subject = value; }
        }

        public string Text
        {
            get { return Message.Text; }
            set { Message.Text = value; }
        }

        public Attachments Attachments { get { return new Attachments(Message); } }

        public void Send() { Message.Send(); }

        private MAPI.Message Message
        {
            get { return message ?? throw new InvalidOperationException("SafeMailItem: Item is not set."); }
        }
    }

    public class Fields
    {
        private readonly Dictionary<int, object> props;
        internal Fields(Dictionary<int, object> props) { this.props = props; }

        public object this[int PropTag]
        {
            get { return props.TryGetValue(PropTag, out var value) ? value : null; }
            set { props[PropTag] = value; }
        }
    }

    public class Attachments
    {
        private readonly MAPI.Message message;
        internal Attachments(MAPI.Message message) { this.message = message; }

        public void Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            var file = Convert.ToString(Source);
            if (!System.IO.File.Exists(file)) throw new System.IO.FileNotFoundException("Attachment not found.", file);
            message.Attachments.Add(file);
        }
    }

    public class MAPIUtils
    {
        public object HrGetOneProp(object MAPIProp, int PropTag)
        {
            return Props(MAPIProp).TryGetValue(PropTag, out var value) ? value : null;
        }

        public void HrSetOneProp(object MAPIProp, int PropTag, object Value, bool bSave = true)
        {
            Props(MAPIProp)[PropTag] = Value;
        }

        public void DeliverNow(int Flags = 0, int ParentWndHandle = 0) { }

        public void Cleanup() { }

        private static Dictionary<int, object> Props(object item)
        {
            if (item is MAPI.Message message) return message.Props;
            if (item is MAPI.Folder folder) return folder.Props;
            throw new ArgumentException("Not a MAPI message or folder.");
        }
    }
}
