/// <summary>
/// The C# names of the state in ElmeLix.SharedState, and the store of the pages.
/// </summary>
public static class AppState
{
    /// <summary>
    /// Set by MainForm; SetupForm gives it the data file beside the program when it is still null.
    /// </summary>
    public static PageDataSerializer PageSerializer;

    public static AppDataPageList Contacts
    {
        get { return SharedState.appContacts; }
    }

    public static int ActiveContact
    {
        get { return SharedState.ActiveContact; }
    }
}
