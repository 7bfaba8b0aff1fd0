' Holds the data for one page: a name, a read-only flag and an array of dial entries. It derives a
' hash from their joined text, so two pages with equal contents hash alike.
Imports System.Text

''' <summary>
''' Formsのページ一枚を構成するためのデータの保存場所。
''' </summary>
Public Class AppDataPage

    Public Name As String
    Public IsReadOnly As Boolean
    Public DialData As AppDialData()

    Public Sub New()
        Me.Name = String.Empty
        Me.IsReadOnly = False
    End Sub

    ''' <summary>
    ''' This is a shallow copy, so the clone and the original share the same DialData array.
    ''' </summary>
    Public Function Clone() As AppDataPage
        Return DirectCast(Me.MemberwiseClone(), AppDataPage)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Dim st As StringBuilder = New StringBuilder()
        st.AppendLine(Me.Name)
        st.AppendLine(Me.IsReadOnly.ToString())
        If Me.DialData IsNot Nothing Then
            For Each dd As AppDialData In Me.DialData
                st.AppendLine(dd.GetHashCode().ToString())
            Next
        End If
        Return st.ToString().GetHashCode()
    End Function

End Class
