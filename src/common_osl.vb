Imports System.Net
Imports System.Net.NetworkInformation

Public Class common_osl

    ''' <summary>
    ''' The MAC address of the first network interface that has one, loopback left out; "" when none.
    ''' </summary>
    Public Shared Function get_my_mac_address() As String
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                Dim mac As String = nic.GetPhysicalAddress().ToString()
                If mac <> "" Then Return mac
            End If
        Next
        Return ""
    End Function

    Public Shared Function get_web_page_content(ByVal url As String) As String
        Using client As New WebClient()
            Return client.DownloadString(url)
        End Using
    End Function

    ''' <summary>
    ''' Writes the file that the URL answers to destination, signing in when a user is given.
    ''' </summary>
    Public Shared Sub download_file(ByVal url As String, ByVal destination As String, ByVal userid As String, ByVal password As String)
        Using client As New WebClient()
            If userid <> "" Then client.Credentials = New NetworkCredential(userid, password)
            client.DownloadFile(url, destination)
        End Using
    End Sub
End Class
