' Keeps the application's connection and logging settings with their defaults. It hashes all six
' values as joined text, so a caller can tell whether any setting has changed.
Imports System.Text

''' <summary>
''' アプリケーションの設定。
''' </summary>
Public Class AppSettings
    ''' <summary>
    ''' Defaults to DateTime.MinValue.Ticks, which is zero.
    ''' </summary>
    Public SD As Long = DateTime.MinValue.Ticks
    Public Port As String = String.Empty
    Public BaudRate As Integer = 9600
    Public IsStandardModem As Boolean = True
    Public IsToneMode As Boolean = True
    Public LogEnabled As Boolean = True

    Public Overrides Function GetHashCode() As Integer
        Dim st As StringBuilder = New StringBuilder()
        st.AppendLine(Me.SD.ToString())
        st.AppendLine(Me.Port)
        st.AppendLine(Me.BaudRate.ToString())
        st.AppendLine(Me.IsStandardModem.ToString())
        st.AppendLine(Me.IsToneMode.ToString())
        st.AppendLine(Me.LogEnabled.ToString())
        Return st.ToString().GetHashCode()
    End Function

End Class
