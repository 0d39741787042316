Namespace Helpers

    Public Module FileSystem

        ''' <summary>
        ''' The name with every character a file name can't hold taken out (and, when asked, each
        ''' space made an underscore).
        ''' </summary>
        Public Function CreateValidFileName(ByVal name As String, ByVal replaceSpaces As Boolean) As String
            Dim invalid As New HashSet(Of Char)(IO.Path.GetInvalidFileNameChars())
            For Each c As Char In "\/:*?""<>|"
                invalid.Add(c)
            Next
            Dim result As New Text.StringBuilder
            For Each c As Char In If(name, "")
                If Not invalid.Contains(c) AndAlso Not Char.IsControl(c) Then result.Append(If(replaceSpaces AndAlso c = " "c, "_"c, c))
            Next
            Return result.ToString().Trim()
        End Function

    End Module

    Public Module UrlToken

        ''' <summary>
        ''' The userid token of the server's page URLs: the user id, Base64 in its URL-safe form.
        ''' </summary>
        Public Function GetEncryptUserID(ByVal userID As Integer) As String
            Dim token As String = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(userID.ToString()))
            Return token.TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
        End Function

    End Module

End Namespace
