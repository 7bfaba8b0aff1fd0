' Pairs a description with the number used to reach one destination, and hashes both texts joined
' line by line so that equal entries hash alike.
Imports System.Text

''' <summary>
''' 一個の送り先の説明と、そこへ接続するための番号を表すクラス。
''' </summary>
Public Class AppDialData
    Public Description As String
    Public Value As String

    Public Sub New()
        Me.Description = String.Empty
        Me.Value = String.Empty
    End Sub

    Public Overrides Function GetHashCode() As Integer
        Dim st As StringBuilder = New StringBuilder()
        st.AppendLine(Me.Description)
        st.AppendLine(Me.Value)
        Return st.ToString().GetHashCode()
    End Function

End Class
