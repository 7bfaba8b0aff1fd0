/// <summary>
/// Holds eight mutable static strings: four preset to fixed text and four starting empty, and any
/// code can reassign them at run time.
/// </summary>
public static class UiText
{
    public static string ProductTitle = "PrivivanEsBoard";
    public static string ErrorMessage = "PrivivanGrdbId";
    public static string WarningText = "PrivivanGrdbChannel";
    public static string InfoText = "PrivivanGrdbCaller";
    public static string Prefix = string.Empty;
    public static string Suffix = string.Empty;
    public static string Separator = string.Empty;
    public static string Placeholder = string.Empty;
}
