' Keeps a small encrypted XML file of licence and device values, moving them between that file and
' shared fields, mostly on common_software_license. save_xml writes a license root holding one
' item element whose children are each encrypted, and read_xml finds item elements and decrypts
' the children it recognises back into the fields. Both use the same file path and the same shared
' cipher parameters, so a file from save_xml reads back with read_xml. The device UUID is read
' into PRINOFEN_UUID but saved from the device info panel's text box.
Imports System.Xml
Imports QualeTor.RijndaelSimple

Public Class common_prinofen

    Public Shared PRINOFEN_DEVICE_SW As Integer
    Public Shared PRINOFEN_STATUS_SW As Integer
    Public Shared PRINOFEN_CMD_SW As Integer
    Public Shared PRINOFEN_CLI_SW As Integer
    Public Shared PRINOFEN_PREVIOUS_MODEL As String
    Public Shared PRINOFEN_STATUS_FILE_NAME As String
    Public Shared PRINOFEN_NODE_MODE As String
    Public Shared PRINOFEN_PHOTO_FOLDER As String
    Public Shared PRINOFEN_TEMP_FOLDER As String
    Public Shared PRINOFEN_PRODUCT_NAME As String
    Public Shared PRINOFEN_PRODUCT_ID As String
    ''' <summary>
    ''' File name joined to APPLICATION_XML_FILE_PATH with a backslash; read_xml and save_xml build
    ''' the same path from it.
    ''' </summary>
    Public Shared PRINOFEN_XML_FILE As String
    Public Shared PRINOFEN_XML_DEVICES As String
    ''' <summary>
    ''' Set only by read_xml from the decrypted EC20Device_UUID element; save_xml does not write
    ''' this field back.
    ''' </summary>
    Public Shared PRINOFEN_UUID As String
    ' Local names of the vendor's device catalogue and commands files (OnUpdateClick downloads both).
    Public Const PRINOFEN_DEVICES_FILE As String = "device_catalogue.xml"
    Public Const PRINOFEN_COMMANDS_FILE As String = "device_commands.xml"

    Public Shared button_background_updated As Color = Color.Red
    Public Shared button_background_normal As Color = System.Drawing.ColorTranslator.FromHtml("#B3B3B3")

    Public Shared Sub read_xml()
        Try
            Dim XmlDoc As New XmlDocument
            XmlDoc.Load(APPLICATION_XML_FILE_PATH & "\" & PRINOFEN_XML_FILE)
            ' Matches item elements at any depth, in document order. If there are several, a later
            ' item's values overwrite an earlier one's.
            Dim nodeList As XmlNodeList = XmlDoc.GetElementsByTagName("item")
            For Each node As XmlNode In nodeList
                If node.NodeType = XmlNodeType.XmlDeclaration Then
                Else
                    ' Children are matched by element name, so their order does not matter. Names
                    ' with no case, such as the trial duration and reserved elements that save_xml
                    ' writes, are skipped.
                    For i = 0 To node.ChildNodes.Count - 1
                        Select Case node.ChildNodes.Item(i).Name.ToString
                            Case "Application_LicenseAccountID"
                                ' Uses the same parameters save_xml encrypts with. An exception
                                ' here lands in the empty Catch, which abandons the remaining
                                ' children while keeping fields already assigned.
                                common_software_license.LICENSE_ACCOUNT_ID = RijndaelSimple.Decrypt(node.ChildNodes.Item(i).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            Case "Application_LicenseKey"
                                common_software_license.LICENSE_KEY = RijndaelSimple.Decrypt(node.ChildNodes.Item(i).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            Case "EC20Device_UUID"
                                PRINOFEN_UUID = RijndaelSimple.Decrypt(node.ChildNodes.Item(i).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            Case "Application_LicenseExpirationDate"
                                common_software_license.LICENSE_EXPIRATION_DATE = RijndaelSimple.Decrypt(node.ChildNodes.Item(i).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            Case "Application_LicenseSupportExpirationDate"
                                common_software_license.LICENSE_SUPPORT_EXPIRATION_DATE = RijndaelSimple.Decrypt(node.ChildNodes.Item(i).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            Case "Application_LicenseCurrentVersion"
                                common_software_license.LICENSE_CURRENT_VERSION = RijndaelSimple.Decrypt(node.ChildNodes.Item(i).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            Case "Hardware_MACAddress"
                                common_software_license.LICENSE_MAC_ADDRESS = RijndaelSimple.Decrypt(node.ChildNodes.Item(i).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                        End Select
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Sub save_xml()
        Try
            ' Creates or overwrites the whole file each time. A Nothing encoding makes the writer
            ' use UTF-8.
            Dim writer As New XmlTextWriter(APPLICATION_XML_FILE_PATH & "\" & PRINOFEN_XML_FILE, Nothing)
            writer.Indentation = 2
            writer.Formatting = Formatting.Indented
            writer.WriteStartDocument()
            ' The license/item nesting is what read_xml expects, because it searches by the item
            ' tag.
            writer.WriteStartElement("license")
            writer.WriteStartElement("item")
            writer.WriteElementString("Application_LicenseAccountID", Encrypt(common_software_license.LICENSE_ACCOUNT_ID, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            ' In Visual Basic, Nothing compares equal to an empty string, so a Nothing key also
            ' goes to the Else branch and is written as an encrypted empty string.
            If common_software_license.LICENSE_KEY <> "" Then
                writer.WriteElementString("Application_LicenseKey", Encrypt(common_software_license.LICENSE_KEY, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            Else
                writer.WriteElementString("Application_LicenseKey", Encrypt("", passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            End If
            ' The UUID is taken from the device info panel's text box, not from PRINOFEN_UUID, so
            ' the saved value depends on what that panel currently shows.
            writer.WriteElementString("EC20Device_UUID", Encrypt(Global.Resources.AppHost.ContentPanel.DeviceInfoPanel.o_uuid.Text, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            ' Always written as encrypted empty strings, which keeps these elements in the file
            ' even though read_xml ignores them.
            writer.WriteElementString("Application_LicenseTrialDuration", Encrypt("", passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            writer.WriteElementString("Application_Reserved", Encrypt("", passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            writer.WriteElementString("Application_LicenseExpirationDate", Encrypt(common_software_license.LICENSE_EXPIRATION_DATE, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            writer.WriteElementString("Application_LicenseSupportExpirationDate", Encrypt(common_software_license.LICENSE_SUPPORT_EXPIRATION_DATE, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            writer.WriteElementString("Application_LicenseCurrentVersion", Encrypt(common_software_license.LICENSE_CURRENT_VERSION, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            writer.WriteElementString("Hardware_MACAddress", Encrypt(common_software_license.LICENSE_MAC_ADDRESS, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize))
            ' Closes item and then license, in reverse order of opening.
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndDocument()
            ' Close flushes the content to disk and releases the file.
            writer.Close()
        Catch ex As Exception
            ' Records which section, file and method failed. After the pause the method returns
            ' without retrying, so the file may be left partly written.
            log("", "error|PRINOFEN_SECTION|common_prinofen.vb|save_xml|")
            System.Threading.Thread.Sleep(500)
        End Try
    End Sub

End Class
