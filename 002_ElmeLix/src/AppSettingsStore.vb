''' <summary>
''' Keeps the AppSettings in the INI file, one key a field in the SerialPort section.
''' </summary>
Public Class AppSettingsStore

    ''' <summary>
    ''' Load and Save must use the same key names, because every key is read and written under this
    ''' one section.
    ''' </summary>
    Private Const Section As String = "SerialPort"

    ''' <summary>
    ''' Load and Save both go through this one IniFile and keep no values of their own between
    ''' calls.
    ''' </summary>
    Dim ini As IniFile = New IniFile()

    ''' <summary>
    ''' A missing or unreadable value keeps the AppSettings default.
    ''' </summary>
    Public Function Load() As AppSettings
        ' Start from the defaults so that each key that is missing or fails to parse leaves its
        ' field as constructed.
        Dim settings As AppSettings = New AppSettings()
        Dim sd As Long
        ' Reading with an empty default makes a missing key fail TryParse, so an absent "SD" and a
        ' text such as "abc" both leave settings.SD at its default.
        If Long.TryParse(ini.ReadValue(Section, "SD", String.Empty), sd) Then settings.SD = sd
        ' Port is plain text, so the current default is passed as the fallback and nothing is
        ' parsed.
        settings.Port = ini.ReadValue(Section, "Port", settings.Port)
        Dim baudRate As Integer
        If Integer.TryParse(ini.ReadValue(Section, "BaudRate", String.Empty), baudRate) Then settings.BaudRate = baudRate
        settings.IsStandardModem = ReadFlag("IsStandardModem", settings.IsStandardModem)
        settings.IsToneMode = ReadFlag("IsToneMode", settings.IsToneMode)
        settings.LogEnabled = ReadFlag("LogEnabled", settings.LogEnabled)
        Return settings
    End Function

    ''' <summary>
    ''' Numbers and flags are written with ToString so that Load's TryParse calls can read them
    ''' back; Boolean.ToString gives "True" or "False", which Boolean.TryParse accepts.
    ''' </summary>
    Public Sub Save(ByVal settings As AppSettings)
        ini.WriteValue(Section, "SD", settings.SD.ToString())
        ini.WriteValue(Section, "Port", settings.Port)
        ini.WriteValue(Section, "BaudRate", settings.BaudRate.ToString())
        ini.WriteValue(Section, "IsStandardModem", settings.IsStandardModem.ToString())
        ini.WriteValue(Section, "IsToneMode", settings.IsToneMode.ToString())
        ini.WriteValue(Section, "LogEnabled", settings.LogEnabled.ToString())
    End Sub

    ''' <summary>
    ''' Used for the three flag keys: a value Boolean.TryParse rejects, such as "1" or an empty
    ''' value, returns defaultValue.
    ''' </summary>
    Private Function ReadFlag(ByVal key As String, ByVal defaultValue As Boolean) As Boolean
        Dim flag As Boolean
        If Boolean.TryParse(ini.ReadValue(Section, key, String.Empty), flag) Then Return flag
        Return defaultValue
    End Function

End Class
