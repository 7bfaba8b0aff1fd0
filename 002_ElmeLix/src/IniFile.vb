' Reads and writes single string values in an INI file through the Win32 profile-string functions.
' The file path is fixed when the object is built and is used for every call.
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' INIファイルを取得するClass
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class IniFile

#Region "API Declaration"

    ''' <summary>
    ''' INIファイルを読み込む
    ''' </summary>
    ''' <param name="lpApplicationName">セクション名称</param>
    ''' <param name="lpKeyName">キー名称</param>
    ''' <param name="lpDefault">デフォルト文字列</param>
    ''' <param name="lpReturnedString">取得文字列</param>
    ''' <param name="nSize">取得文字列のサイズ</param>
    ''' <param name="lpFileName">ファイルパス</param>
    ''' <returns>文字列の長さ</returns>
    ''' <remarks></remarks>
    <DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileString", CharSet:=CharSet.Ansi)> _
    Private Shared Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    End Function

    ''' <summary>
    ''' INIファイルを書き込む
    ''' </summary>
    ''' <param name="lpApplicationName">セクション名称</param>
    ''' <param name="lpKeyName">キー名称</param>
    ''' <param name="lpSring">書く込む文字列</param>
    ''' <param name="lpFileName">ファイルパス</param>
    ''' <returns>true\false</returns>
    ''' <remarks></remarks>
    <DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString", CharSet:=CharSet.Ansi)> _
    Private Shared Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpSring As String, ByVal lpFileName As String) As Integer
    End Function

#End Region

#Region "declarations"
    ''' <summary>
    ''' 設定ファイルのパス
    ''' </summary>
    ''' <remarks></remarks>
    Dim mIniFilePath As String
#End Region

    ''' <summary>
    ''' The path is passed to the profile functions exactly as given on every read and write.
    ''' </summary>
    Public Sub New(ByVal str_INIFilePath As String)
        Me.mIniFilePath = str_INIFilePath
    End Sub

    Public Sub New()
        ' Without a path, the file sits in the executable's folder and is named after the product,
        ' so a product called App uses App.ini in that folder.
        Me.mIniFilePath = Application.StartupPath + "\" + Application.ProductName + ".ini"
    End Sub


    Public Function ReadValue(ByVal str_Section As String, ByVal str_Key As String, ByVal str_DefVal As String) As String
        Dim result As StringBuilder = New StringBuilder(256)
        ' Returns str_DefVal when the section or key is missing. The 256-character buffer holds
        ' its terminator too, so at most 255 characters come back and longer stored values are cut
        ' short.
        IniFile.GetPrivateProfileString(str_Section, str_Key, str_DefVal, result, 256, Me.mIniFilePath)
        Return result.ToString()
    End Function

    Public Sub WriteValue(ByVal str_Section As String, ByVal str_Key As String, ByVal pch_String As String)
        ' In VB, Nothing compares equal to String.Empty, so a Nothing value also takes this branch
        ' and writes the key with an empty value.
        If pch_String = String.Empty Then
            IniFile.WritePrivateProfileString(str_Section, str_Key, String.Empty, mIniFilePath)
        Else
            ' Surrounding spaces are dropped before writing, so "  9600 " is stored as "9600" and
            ' a whitespace-only value is stored as empty.
            pch_String = pch_String.Trim()
            IniFile.WritePrivateProfileString(str_Section, str_Key, pch_String, mIniFilePath)
        End If
    End Sub

End Class
