' Holds a description string behind a property, and strips markup from text.
Imports System.Text.RegularExpressions

Public Class DicHTML

    Public mdescription As String

    Public Property ShowDetailsDic() As String
        Get
            Return mdescription
        End Get
        Set(ByVal value As String)
            mdescription = value
        End Set
    End Property

    Public Function StripTags(ByVal html As String) As String
        ' The lazy match stops at the first >, so "<b>hi</b>" becomes "hi".
        Return Regex.Replace(html, "<.*?>", "")
    End Function

End Class
