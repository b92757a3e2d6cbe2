Imports System.Net
Imports Microsoft.VisualBasic.FileIO
''' <summary>
''' Keeps the process's license state in shared fields. validate_license_key_website fills the
''' fields from the server reply, and update_license_status re-evaluates the status from the fields
''' or a fresh server check.
''' </summary>
Public Class common_software_license
    Public Shared LICENSE_PRODUCT_ID As String
    Public Shared LICENSE_ACCOUNT_ID As String
    Public Shared LICENSE_KEY As String
    ''' <summary>
    ''' Values set here: -1 when the server accepts the key or the cached expiration date has not
    ''' passed, -99 when that date has passed, -98 when the stored MAC differs from this machine's.
    ''' </summary>
    Public Shared LICENSE_STATUS As Integer
    Public Shared LICENSE_EXPIRATION_DATE As String   
    Public Shared LICENSE_VERSION As String
    Public Shared LICENSE_MAC_ADDRESS As String
    Public Shared LICENSE_VERSION_STATUS As String
    Public Shared LICENSE_SUPPORT_EXPIRATION_DATE As String
    Public Shared LICENSE_CURRENT_VERSION As String

    Public Shared Sub update_license_status(ByVal account_id As String, ByVal license_key As String)
        Dim mac_address As String = common_osl.get_my_mac_address()
        Dim license_expiration_date2 As Date = Nothing
        Dim diff As Integer

        If LICENSE_EXPIRATION_DATE <> "" Then
            ' Goes online only when the given account or key differs from the stored pair, the
            ' account is non-empty and the key is not "KeyValue". Otherwise it checks the cached
            ' expiration date locally.
            If (LICENSE_ACCOUNT_ID <> account_id Or LICENSE_KEY <> license_key) And account_id <> "" And license_key <> "KeyValue" Then
                LICENSE_STATUS = validate_license_key_website(account_id, license_key, System.Environment.MachineName.ToUpper(), mac_address, LICENSE_PRODUCT_ID, My.Application.Info.Version.ToString)
                ' The new account, key and MAC are stored only on -1, so a rejected key leaves the
                ' previous pair in place.
                If LICENSE_STATUS = -1 Then
                    LICENSE_ACCOUNT_ID = account_id
                    LICENSE_KEY = license_key
                    LICENSE_MAC_ADDRESS = mac_address
                End If
            Else
                license_expiration_date2 = FormatDateTime(CDate(LICENSE_EXPIRATION_DATE), DateFormat.ShortDate)
                diff = DateDiff(DateInterval.Day, Now, license_expiration_date2)
                ' A future expiration date gives a positive day count and status -1. A date days
                ' in the past gives a negative count and -99.
                If DateDiff(DateInterval.Day, Now, license_expiration_date2) >= 0 Then
                    LICENSE_STATUS = -1
                Else
                    LICENSE_STATUS = -99
                End If
            End If

            ' Overrides any earlier result when an account is stored and its recorded MAC is not
            ' this machine's.
            If LICENSE_ACCOUNT_ID <> "" And LICENSE_MAC_ADDRESS <> mac_address Then
                LICENSE_STATUS = -98
            End If
        Else
            ' With no cached expiration date, the stored fields go to the server. They are passed
            ' ByRef, so a successful reply writes the decrypted account and key back into them.
            LICENSE_STATUS = validate_license_key_website(LICENSE_ACCOUNT_ID, LICENSE_KEY, System.Environment.MachineName.ToUpper(), mac_address, LICENSE_PRODUCT_ID, My.Application.Info.Version.ToString)
        End If

        Dim license_version_expiration_date2 As Date = FormatDateTime(CDate(LICENSE_SUPPORT_EXPIRATION_DATE), DateFormat.ShortDate)
        Dim diff2 As Integer = DateDiff(DateInterval.Day, Now, license_version_expiration_date2)
        ' The version status is "NEW" only when support has expired and the server's current
        ' version differs from the running one. Otherwise it is "CURRENT".
        If diff2 < 0 Then
            If LICENSE_CURRENT_VERSION <> My.Application.Info.Version.ToString Then
                LICENSE_VERSION_STATUS = "NEW"
            Else
                LICENSE_VERSION_STATUS = "CURRENT"
            End If
        Else
            LICENSE_VERSION_STATUS = "CURRENT"
        End If
    End Sub


    ''' <summary>
    ''' The return is an Object: True for "-1", False for "0" or any exception, and -98 or -99 as
    ''' integers. Assigned to the Integer LICENSE_STATUS, VB turns True into -1 and False into 0.
    ''' </summary>
    Public Shared Function validate_license_key_website(ByRef account_id As String, ByRef license_key As String, ByVal computer_name As String, ByVal mac_address As String, ByVal product_id As String, ByVal current_version As String)
        Try
            Dim DataLayer As String
            Dim parameters As String
            Dim response As String
            Dim download_array(9) As String

            ' The fields are joined with "~" and encrypted. Any "+" in the Base64 is escaped as
            ' %2B so the query string does not read it as a space. "/" and "=" are sent unchanged.
            parameters = product_id & "~" & account_id & "~" & license_key & "~" & computer_name & "~" & mac_address & "~" & current_version
            parameters = RijndaelSimple.Encrypt(parameters, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize)
            parameters = parameters.Replace("+", "%2B")

            If Dns.GetHostName.ToUpper = Class1.sassy_computer Then
                DataLayer = "http://www.licensing.example/data_layer/"
            Else
                DataLayer = "http://www.licensing.example/data_layer/"
            End If

            response = common_osl.get_web_page_content(DataLayer & "software_licensing.asp?parameters=" & parameters)
            ' The reply is the status, "~", then an encrypted payload. That payload decrypts to
            ' "~"-separated fields: 0 the encrypted account, 1 the encrypted key, 2 the expiration
            ' date, 3 the support expiration date, 4 the current version.
            download_array = response.Split("~"c)
            LICENSE_STATUS = download_array(0)
            download_array(1) = RijndaelSimple.Decrypt(download_array(1), encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize)
            download_array = download_array(1).Split("~"c)

            LICENSE_EXPIRATION_DATE = download_array(2)
            LICENSE_SUPPORT_EXPIRATION_DATE = download_array(3)
            ' A status other than these four leaves the Select with no Return, so the function
            ' returns Nothing, which becomes 0 when stored as an Integer.
            Select Case LICENSE_STATUS
                Case "0"
                    Return False
                Case "-1"
                    account_id = RijndaelSimple.Decrypt(download_array(0), encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize)
                    license_key = RijndaelSimple.Decrypt(download_array(1), encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize)
                    LICENSE_CURRENT_VERSION = download_array(4)
                    LICENSE_MAC_ADDRESS = mac_address
                    Return True
                Case "-98"
                    Return -98
                Case "-99"
                    Return -99
            End Select

        Catch ex As Exception
            ' A failure anywhere (network, decryption, a missing array index) lands here and
            ' reports False.
            Return False
        End Try
    End Function
End Class
