/// <summary>
/// Stand-in for the program's hidden strings: the text behind each id is not part of this source,
/// so every id gives its own decimal text.
/// </summary>
internal static class StringLookup
{
    internal static string GetString(int id)
    {
        return id.ToString();
    }
}
