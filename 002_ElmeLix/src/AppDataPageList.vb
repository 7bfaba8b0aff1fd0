Imports System.Text

''' <summary>
''' The open pages, in order.
''' </summary>
Public Class AppDataPageList
    Inherits List(Of AppDataPage)

    ''' <summary>
    ''' Built from each page's hash in order, so a change to any page's name, flag or entries
    ''' changes the result.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim st As StringBuilder = New StringBuilder()
        For Each page As AppDataPage In Me
            st.AppendLine(page.GetHashCode().ToString())
        Next
        Return st.ToString().GetHashCode()
    End Function

End Class
