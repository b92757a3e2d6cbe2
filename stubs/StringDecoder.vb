' Stand-in for the program's hidden strings. It decodes nothing: each id gives the token "S" & id & "_"
' (S32862_ for 32862), the same every time, never empty, usable as an XML element name and inside a
' file name. Data made for a try uses these tokens where the real strings would stand.
Namespace Global.Resources
    Public Class StringDecoder
        Public Shared Function DecodeString(ByVal id As Integer) As String
            Return "S" & id & "_"
        End Function
    End Class
End Namespace
