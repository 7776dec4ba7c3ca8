using System.Text;

namespace HelperLibrary
{
    public static class EnumEx
    {
        /// <summary>
        /// An enum member name made readable: words split at capitals and underscores, e.g.
        /// "MeetingRoomDisplay" gives "Meeting Room Display" and "HTMLStatus_Board" gives
        /// "HTML Status Board".
        /// </summary>
        public static string GetText(string name)
        {
            if (string.IsNullOrEmpty(name))
                return name;
            StringBuilder sb = new StringBuilder(name.Length + 8);
            for (int i = 0; i < name.Length; i++)
            {
                char c = name[i];
                if (c == '_')
                {
                    if (sb.Length > 0 && sb[sb.Length - 1] != ' ')
                        sb.Append(' ');
                    continue;
                }
                if (i > 0 && char.IsUpper(c) && sb.Length > 0 && sb[sb.Length - 1] != ' ')
                {
                    char prev = name[i - 1];
                    bool nextLower = i + 1 < name.Length && char.IsLower(name[i + 1]);
                    if (char.IsLower(prev) || char.IsDigit(prev) || (char.IsUpper(prev) && nextLower))
                        sb.Append(' ');
                }
                sb.Append(c);
            }
            return sb.ToString().Trim();
        }
    }
}
