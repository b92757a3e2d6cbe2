' Fetches the body of a URL with up to two GET attempts, optionally sending Basic credentials
' taken from a "token=" segment of the URL. The token is cut out and the URL rebuilt before any
' request. The first attempt sends a hand-built Authorization header, and the second runs only if
' the first threw, passing the same user and password through a CredentialCache instead.
' Exceptions outside the attempts are logged and yield "Error ".
Imports System.Net
Imports System.Net.Mail
Imports System.IO
Imports System.IO.Ports
Imports System.Management
Imports System.Threading
Imports System.Runtime.InteropServices
Imports QualeTor.osm_public_variables
Imports QualeTor.osm_general1
Partial Public Class frm_Main
    Inherits Form

    ''' <summary>
    ''' Only "rest" and "rest_bin" fetch anything; other categories return Nothing. "rest_bin" keeps
    ''' each byte as one character (ISO-8859-1). Because url is ByRef, the token rewrite below also
    ''' reaches the caller.
    ''' </summary>
    Function get_url_content(ByRef url, ByRef category) As Object
        Dim urlResponse As String
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse
        Dim authorization_array As String()

        If LOG_LEVEL.ToUpper = "DEBUG" Then log("", "Get URL Content")
        Application.DoEvents()

        Try
            Select Case category
                Case "rest_bin", "rest"
                    If LOG_LEVEL.ToUpper = "DEBUG" Then log("", "Check REST AUTH Token")
                    Dim rest_auth As String = ""
                    If url.ToString.ToUpper.IndexOf("TOKEN=") > -1 Then
                        rest_auth = url
                        rest_auth = rest_auth.Substring(rest_auth.ToUpper.IndexOf("TOKEN=") + 6)
                        ' If "/CV" or, below, "&" is absent, IndexOf gives -1 and Substring
                        ' throws, so the outer Catch returns "Error ".
                        rest_auth = rest_auth.Substring(0, rest_auth.ToUpper.IndexOf("/CV"))
                        rest_auth = rest_auth.Replace("/", "")
                        rest_auth = rest_auth.Substring(0, rest_auth.ToUpper.IndexOf("&"))
                        url = New Uri(url).Scheme & "://" & url.Substring(url.ToString.ToUpper.IndexOf("/CV") + 1)
                    End If

                    ' Exit For ends the loop after a successful read, and any exception inside the
                    ' attempt moves on to the next pass.
                    For x = 1 To 2
                        Try
                            request = WebRequest.Create(url)
                            request.Method = "GET"
                            request.Timeout = 2000 'set the WebRequests timeout, otherwise you'll have to wait for the default timeout value

                            If Not rest_auth = "" Then
                                Select Case x
                                    Case 1
                                        Dim Encoded As Byte() = System.Text.Encoding.UTF8.GetBytes(rest_auth)
                                        Dim encoded_string = System.Convert.ToBase64String(Encoded)
                                        ' The single-string overload of Headers.Add takes the
                                        ' "name: value" form.
                                        Dim auth_str As String = "Authorization: Basic " & encoded_string & vbCrLf
                                        request.Headers.Add(auth_str)
                                    Case 2
                                        ' A token without a colon makes index 1 fail, which only
                                        ' ends this attempt. A password containing ':' is cut at
                                        ' that colon.
                                        authorization_array = rest_auth.Split(New Char() {":"c})

                                        Dim auth_uri As New Uri(url.ToString)

                                        Dim auth_credentials As New NetworkCredential(authorization_array(0), authorization_array(1))

                                        Dim auth_cache As New CredentialCache()

                                        auth_cache.Add(auth_uri, "Basic", auth_credentials)

                                        request.PreAuthenticate = True

                                        request.Credentials = auth_cache
                                End Select
                            End If
                            response = request.GetResponse()
                            Application.DoEvents()
                            ' Byte-order-mark detection is off for "rest_bin" so that leading
                            ' bytes are not consumed and every byte reaches the string.
                            Dim sr As New StreamReader(response.GetResponseStream, If(category = "rest_bin", System.Text.Encoding.GetEncoding(28591), System.Text.Encoding.UTF8), category <> "rest_bin")
                            urlResponse = sr.ReadToEnd
                            response.Close()
                            Exit For

                        Catch ex As Exception
                            'this should throw a WebException if it times out.
                        End Try
                    Next
            End Select

            ' urlResponse is still Nothing when both attempts fail.
            Return urlResponse
        Catch ex As Exception
            log("", "Error getting url content. Error = " & ex.ToString)
            Return "Error "
        End Try
    End Function
End Class
