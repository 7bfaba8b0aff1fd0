/*
 * Pairs a description with a value, and hashes both fields together so that instances with equal
 * text get equal hash codes.
 */
using System.Text;

namespace ElmeLix
{
    public class AppDialData
    {
        public string Description = string.Empty;
        public string Value = string.Empty;

        public override int GetHashCode()
        {
            var stringBuilder = new StringBuilder();
            // The line breaks keep ("ab","c") and ("a","bc") from building the same text.
            stringBuilder.AppendLine(Description);
            stringBuilder.AppendLine(Value);
            return stringBuilder.ToString().GetHashCode();
        }
    }
}
