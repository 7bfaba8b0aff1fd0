''' <summary>
''' State shared by the main form and the dialogs: the open pages, the index of the selected page,
''' the settings in use and the store they are saved to.
''' </summary>
Public Module SharedState

    Public appContacts As AppDataPageList = New AppDataPageList()

    Public ActiveContact As Integer

    Public appSerialPort As AppSettings = New AppSettings()

    Public appConfig As AppSettingsStore = New AppSettingsStore()

End Module
