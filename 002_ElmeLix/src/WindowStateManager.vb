''' <summary>
''' Saves and restores a form's position, size and window state in an INI file, with the form's Name
''' as the section. Each Save method writes values that the matching Restore method reads back. Each
''' Restore passes the form's current value as the default, so a missing key leaves that value
''' unchanged.
''' </summary>
Public NotInheritable Class WindowStateManager

    ''' <summary>
    ''' Both constructors replace this instance, so it is never used for reading or writing.
    ''' </summary>
    Dim ini As IniFile = New IniFile()

    Public Sub New(ByVal iniFilePath As String)
        MyBase.New()
        ini = New IniFile(iniFilePath)

    End Sub

    Public Sub New()
        MyBase.New()
        ini = New IniFile(Application.StartupPath + "\" + Application.ProductName + ".ini")

    End Sub

    Public Sub SaveWindowPosition(ByVal f As Form)
        ' Bounds are saved only in the Normal state, so a maximized or minimized form does not
        ' overwrite the last normal position.
        If f.WindowState = FormWindowState.Normal Then
            ini.WriteValue(f.Name, StringResolver.DecodeString(515331078), f.Left.ToString())
            ini.WriteValue(f.Name, StringResolver.DecodeString(515331091), f.Top.ToString())
        End If
    End Sub

    Public Sub RestoreWindowPosition(ByVal f As Form)
        Dim str_left As String = ini.ReadValue(f.Name, StringResolver.DecodeString(515331078), f.Left.ToString())
        Dim str_top As String = ini.ReadValue(f.Name, StringResolver.DecodeString(515331091), f.Top.ToString())
        ' A value that fails to parse is ignored. If Left parses but Top fails, the new Left is
        ' kept.
        Try
            f.Left = Integer.Parse(str_left)
            f.Top = Integer.Parse(str_top)
        Catch
        End Try
    End Sub

    Public Sub SaveWindowSize(ByVal f As Form)
        If f.WindowState = FormWindowState.Normal Then
            ini.WriteValue(f.Name, "Width", f.Width.ToString())
            ini.WriteValue(f.Name, "Height", f.Height.ToString())
        End If
    End Sub

    Public Sub RestoreWindowSize(ByVal f As Form)
        Dim str_width As String = ini.ReadValue(f.Name, "Width", f.Width.ToString())
        Dim str_height As String = ini.ReadValue(f.Name, "Height", f.Height.ToString())
        Try
            f.Width = Integer.Parse(str_width)
            f.Height = Integer.Parse(str_height)
        Catch
        End Try
    End Sub

    Public Sub SaveWindowState(ByVal f As Form)
        ini.WriteValue(f.Name, "State", f.WindowState.ToString())
    End Sub

    Public Sub RestoreWindowState(ByVal f As Form)
        Dim str_state As String = ini.ReadValue(f.Name, "State", FormWindowState.Normal.ToString())
        ' Only Maximized is restored; a saved Minimized state or any other text opens the form as
        ' Normal.
        If str_state = FormWindowState.Maximized.ToString() Then
            f.WindowState = FormWindowState.Maximized
        Else
            f.WindowState = FormWindowState.Normal
        End If
    End Sub

End Class
