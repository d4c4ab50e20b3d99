// Stands in for Quiksoft EasyMail .NET Parse (Quiksoft.EasyMail.Parse): reads a downloaded message
// (subject and text body parts), handing the parsing on to MimeKit.
using System.Collections.Generic;
using System.IO;
using MimeKit;

namespace Quiksoft.EasyMail.Parse
{
    public static class License
    {
        public static string Key { get; set; }
    }

    public enum BodyPartFormat { Text = 0, HTML = 1 }

    public class BodyPart
    {
        public string BodyText { get; set; } = "";
        public BodyPartFormat Format { get; set; }
    }

    public class EmailMessage
    {
        public EmailMessage(Stream stream)
        {
            MimeMessage mime = MimeMessage.Load(stream);
            Subject = mime.Subject ?? "";
            foreach (MimeEntity entity in mime.BodyParts)
            {
                var text = entity as TextPart;
                if (text == null || text.IsAttachment) continue;
                BodyParts.Add(new BodyPart { BodyText = text.Text ?? "", Format = text.IsHtml ? BodyPartFormat.HTML : BodyPartFormat.Text });
            }
        }

        public string Subject { get; }
        public List<BodyPart> BodyParts { get; } = new List<BodyPart>();
    }
}
