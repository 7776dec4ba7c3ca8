using System;
using System.Collections.Generic;
using System.Net;
using System.Text;

namespace HelperLibrary
{
    /// <summary>
    /// Builds the HTML page of a status board from the board's layout, style sheet and script and
    /// one piece of content per person or resource. The adapter turns each content into HTML:
    /// its layout has "{{Name}}" placeholders, filled from the content's Contents (HTML-encoded).
    /// The items go where the grid layout says "{{Items}}" (or after the layout when it has no
    /// such place). BindGridData gives the whole page, GetPartialUpdate only the items.
    /// </summary>
    public class ExtendableHTMLGrid
    {
        /// <summary>
        /// One item of the board: its id and its named values.
        /// </summary>
        public interface IExtendableHTMLContent
        {
            int Id { get; set; }

            Dictionary<string, string> Contents { get; }
        }

        /// <summary>
        /// Turns a content into the HTML of one item.
        /// </summary>
        public abstract class ExtendableHTMLAdapter
        {
            protected ExtendableHTMLAdapter(string layout)
            {
                Layout = layout ?? string.Empty;
                ClientSideFields = new List<string>();
            }

            public string Layout { get; set; }

            /// <summary>
            /// Names of values that are also put on the item as data- attributes, for the
            /// board's script.
            /// </summary>
            public List<string> ClientSideFields { get; private set; }

            public virtual string Render(IExtendableHTMLContent content)
            {
                StringBuilder sb = new StringBuilder();
                sb.Append("<div class=\"ebItem\" data-id=\"").Append(content.Id).Append('"');
                foreach (string field in ClientSideFields)
                {
                    string value;
                    if (content.Contents.TryGetValue(field, out value))
                        sb.Append(" data-").Append(field.ToLowerInvariant()).Append("=\"").Append(WebUtility.HtmlEncode(value)).Append('"');
                }
                AppendAttributes(sb, content);
                sb.Append('>');
                sb.Append(Fill(Layout, content.Contents));
                sb.Append("</div>");
                return sb.ToString();
            }

            protected virtual void AppendAttributes(StringBuilder sb, IExtendableHTMLContent content)
            {
            }
        }

        public class CommonHTMLContent : IExtendableHTMLContent
        {
            public CommonHTMLContent()
            {
                Contents = new Dictionary<string, string>();
            }

            public int Id { get; set; }

            public Dictionary<string, string> Contents { get; private set; }
        }

        /// <summary>
        /// A person on the status board.
        /// </summary>
        public class StatusBoardHTMLContent : CommonHTMLContent
        {
            public StatusBoardHTMLContent(int userSys, string groupSysList, string userId, int userTypeSys)
            {
                Id = userSys;
                GroupSysList = groupSysList;
                UserID = userId;
                UserTypeSys = userTypeSys;
            }

            public string GroupSysList { get; set; }

            public string UserID { get; set; }

            public int UserTypeSys { get; set; }

            public string StatusColor { get; set; }

            public string WaitTimeStart { get; set; }

            public string WaitTimeEnd { get; set; }
        }

        public class CommonHTMLAdapter : ExtendableHTMLAdapter
        {
            public CommonHTMLAdapter(string layout)
                : base(layout)
            {
            }
        }

        /// <summary>
        /// Puts the person's user id, type, groups, status colour and wait times on the item as
        /// data- attributes.
        /// </summary>
        public class StatusBoardHTMLAdapter : ExtendableHTMLAdapter
        {
            public StatusBoardHTMLAdapter(string layout)
                : base(layout)
            {
            }

            protected override void AppendAttributes(StringBuilder sb, IExtendableHTMLContent content)
            {
                StatusBoardHTMLContent person = content as StatusBoardHTMLContent;
                if (person == null)
                    return;
                Attribute(sb, "userid", person.UserID);
                Attribute(sb, "usertypesys", person.UserTypeSys.ToString());
                Attribute(sb, "groups", person.GroupSysList);
                Attribute(sb, "statuscolor", person.StatusColor);
                Attribute(sb, "waitstart", person.WaitTimeStart);
                Attribute(sb, "waitend", person.WaitTimeEnd);
            }

            private static void Attribute(StringBuilder sb, string name, string value)
            {
                if (value != null)
                    sb.Append(" data-").Append(name).Append("=\"").Append(WebUtility.HtmlEncode(value)).Append('"');
            }
        }

        public ExtendableHTMLAdapter GridAdapter { get; set; }

        public string GridLayout { get; set; }

        public string Stylesheet { get; set; }

        public string CodeBehind { get; set; }

        public int Id { get; set; }

        /// <summary>
        /// Base address for the board's pictures and scripts.
        /// </summary>
        public string BoardResourceURL { get; set; }

        /// <summary>
        /// The whole page.
        /// </summary>
        public string BindGridData(List<IExtendableHTMLContent> contents)
        {
            string items = GetPartialUpdate(contents);
            string layout = GridLayout ?? string.Empty;
            string body = layout.Contains("{{Items}}") ? layout.Replace("{{Items}}", items) : layout + items;

            StringBuilder sb = new StringBuilder();
            sb.AppendLine("<!DOCTYPE html>");
            sb.AppendLine("<html><head><meta charset=\"utf-8\">");
            if (!string.IsNullOrEmpty(BoardResourceURL))
                sb.Append("<base href=\"").Append(WebUtility.HtmlEncode(BoardResourceURL)).AppendLine("\">");
            sb.Append("<style>").Append(Stylesheet).AppendLine("</style>");
            sb.AppendLine("</head>");
            sb.Append("<body data-board-id=\"").Append(Id).AppendLine("\">");
            sb.AppendLine(body);
            sb.Append("<script>").Append(CodeBehind).AppendLine("</script>");
            sb.AppendLine("</body></html>");
            return sb.ToString();
        }

        /// <summary>
        /// The items alone, to replace those shown.
        /// </summary>
        public string GetPartialUpdate(List<IExtendableHTMLContent> contents)
        {
            StringBuilder sb = new StringBuilder();
            if (contents != null && GridAdapter != null)
            {
                foreach (IExtendableHTMLContent content in contents)
                    sb.AppendLine(GridAdapter.Render(content));
            }
            return sb.ToString();
        }

        /// <summary>
        /// Replaces each "{{Name}}" with the HTML-encoded value of that name; names without a value
        /// become empty.
        /// </summary>
        internal static string Fill(string layout, Dictionary<string, string> values)
        {
            StringBuilder sb = new StringBuilder();
            int pos = 0;
            while (pos < layout.Length)
            {
                int start = layout.IndexOf("{{", pos, StringComparison.Ordinal);
                int end = start < 0 ? -1 : layout.IndexOf("}}", start + 2, StringComparison.Ordinal);
                if (start < 0 || end < 0)
                {
                    sb.Append(layout, pos, layout.Length - pos);
                    break;
                }
                sb.Append(layout, pos, start - pos);
                string name = layout.Substring(start + 2, end - start - 2).Trim();
                string value;
                if (values.TryGetValue(name, out value))
                    sb.Append(WebUtility.HtmlEncode(value));
                pos = end + 2;
            }
            return sb.ToString();
        }
    }
}
