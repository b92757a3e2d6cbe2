' Drives a camera-device setup form: choosing a device name fills the device fields from the
' pipe-separated entries of device_list and rebuilds the command choices, and choosing a make and
' model resolves its activity and rebuilds the camera URL and a ready-to-run command line. Data
' flows from device_list, osm_general1 and DeviceDataSet into the form's controls.
' UpdateControlState is the shared refresh step, and LOAD_SW together with PRINOFEN_CLI_SW decide
' whether it may change the command line and buttons. The download, copy and licence-menu paths
' first check LICENSE_STATUS, where -1 lets the action proceed. Most handlers swallow exceptions,
' so a failure usually just leaves the controls as they were.
Imports System.IO
Imports Microsoft.Win32
Imports System.net.NetworkInformation

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form
    Friend WithEvents o_device_camera_image As System.Windows.Forms.PictureBox
    Friend WithEvents o_camera_url As System.Windows.Forms.TextBox
    ''' <summary>
    ''' UpdateControlState rebuilds the command line and button states only while this is 0 (and
    ''' PRINOFEN_CLI_SW is also 0); any other value leaves them untouched.
    ''' </summary>
    Public LOAD_SW As Integer

    ''' <summary>
    ''' Items in device_list are pipe-separated; fields 1 to 4 are name, identification, MAC address
    ''' and type. Every item needs at least five fields, or the indexing throws. Returns Nothing
    ''' when device_name is empty or no name matches.
    ''' </summary>
    Private Function FindDeviceByName(ByVal device_name As String)
        Dim s As String()
        Dim i As Integer
        Dim select_value As String

        select_value = Nothing
        If device_name <> "" Then
            For i = 0 To device_list.Items.Count - 1
                s = device_list.Items(i).Split("|")
                ' The match ignores case, but the stored spelling is what gets returned and shown:
                ' searching "cam1" against an item "x|CAM1|..." returns "CAM1".
                If s(1).ToUpper = device_name.ToUpper Then
                    select_value = s(1)
                    o_device_name_hold.Text = s(1)
                    o_device_identification.Text = s(2)
                    o_device_mac_address.Text = s(3)
                    o_device_type.Text = s(4)
                    Exit For
                End If
            Next i
        End If

        Return select_value
    End Function
    ''' <summary>
    ''' Looks up the o_command_list entry whose name part matches o_command.Text, ignoring case, and
    ''' returns the text after its first pipe. Entries come from LoadDeviceCommands, which only adds
    ''' two-field "name|line" pairs, so cs(1) always exists. The result is "" when o_command is
    ''' empty or no name matches.
    ''' </summary>
    Private Function GetSelectedCommand()
        Dim i As Integer

        Dim cs As String()
        Dim line As String

        line = ""
        For i = 0 To o_command_list.Items.Count - 1
            cs = o_command_list.Items(i).Split("|")
            If cs(0) <> "" And o_command.Text <> "" Then
                If cs(0).ToUpper = o_command.Text.ToUpper Then
                    line = cs(1)
                    Exit For
                End If
            End If
        Next i

        Return line
    End Function
    ''' <summary>
    ''' Clears the previous output, fills the device fields, then rebuilds the command lists. The
    ''' function's return value is ignored, and the three buttons are enabled whether or not the
    ''' name was found; a later UpdateControlState can disable them again.
    ''' </summary>
    Private Sub OnDeviceNameChanged(sender As Object, e As EventArgs)
        o_command_line.Text = ""
        o_device_status.Text = ""

        FindDeviceByName(o_device_name.Text)
        LoadDeviceCommands()
        b_copy_command.Enabled = True
        b_test_command.Enabled = True
        b_get_photo.Enabled = True
    End Sub
    Private Sub LoadDeviceCommands()
        Dim s As String()
        Dim c As String()

        Dim command_name As String
        Dim command_line As String
        Dim command_options As String
        Dim found_sw As Integer

        Dim i As Integer

        ' Any exception is swallowed. A failure after the Clears below leaves o_command and
        ' o_command_list partly or fully empty.
        Try
            For i = 0 To device_list.Items.Count - 1
                s = device_list.Items(i).Split("|")
                ' Unlike FindDeviceByName, this match is case-sensitive and has no Exit For, so
                ' when several items share a name, the last one sets the fields.
                If s(1) = o_device_name.Text Then
                    o_device_name_hold.Text = s(1)
                    o_device_identification.Text = s(2)
                    o_device_mac_address.Text = s(3)
                    o_device_type.Text = s(4)
                End If
            Next i

            o_command.Items.Clear()
            o_command_list.Items.Clear()

            ' command_line is then read as a "~"-separated list of "name|line" entries. If it
            ' comes back Nothing, Split throws, and the Catch leaves both lists empty.
            Call osm_general1.get_operand_and_commands(o_mfg_make.Text, o_mfg_model.Text, "ACTIVITY.SETUP", command_name, command_line, command_options)

            c = command_line.Split("~")
            For i = 0 To c.Length - 1
                s = c(i).Split("|")
                ' Only entries with exactly two fields and a non-empty name are kept.
                ' "ACTIVITY.REBOOT|x" is added, "a|b|c" is skipped for having three fields, and
                ' "activity.setup|y" is skipped below because the reserved names are compared in
                ' upper case.
                If s.Length = 2 Then
                    If s(0) <> "" Then
                        found_sw = -1
                        If s(0).ToUpper = "ACTIVITY.CAMERA.IMAGE.LIVESTREAM" Then
                            found_sw = 0
                        End If
                        If s(0).ToUpper = "ACTIVITY.CAMERA.IMAGE.GET" Then
                            found_sw = 0
                        End If
                        If s(0).ToUpper = "ACTIVITY.SETUP" Then
                            found_sw = 0
                        End If

                        ' found_sw stays -1 only for names that are not one of the three reserved
                        ' activities. o_command holds just the name for the user to pick, while
                        ' o_command_list keeps the same entries, in the same order, as the full
                        ' pair that GetSelectedCommand reads.
                        If found_sw = -1 Then
                            o_command.Items.Add(s(0))
                            o_command_list.Items.Add(s(0) + "|" + s(1))
                        End If
                    End If
                End If
            Next i
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds a File menu and a Help menu and attaches them to the form's Menu. Menu is assigned
    ''' last, so a failure before that leaves the form without this menu.
    ''' </summary>
    Private Sub BuildMainMenu()
        Dim mainMenu1 As New MainMenu
        Dim FileMenuItem As New MenuItem("&File")
        Dim exit_item As New MenuItem()
        Dim HelpMenuItem As New MenuItem("&Help")
        Dim video_item As New MenuItem()
        Dim support_item As New MenuItem()
        Dim license_info As New MenuItem()
        Dim license_check As New MenuItem()
        Dim purchase_item As New MenuItem()

        Try
            exit_item.Text = "E&xit"
            video_item.Text = "&Sass Video"
            support_item.Text = "&Support"
            license_info.Text = "&License Codes"
            license_check.Text = "Check License Status"
            purchase_item.Text = "&Purchase License"

            FileMenuItem.MenuItems.Add(exit_item)
            HelpMenuItem.MenuItems.Add(video_item)
            HelpMenuItem.MenuItems.Add(support_item)
            HelpMenuItem.MenuItems.Add(license_info)
            HelpMenuItem.MenuItems.Add(license_check)
            HelpMenuItem.MenuItems.Add(purchase_item)
            mainMenu1.MenuItems.Add(FileMenuItem)
            mainMenu1.MenuItems.Add(HelpMenuItem)

            ' Handlers are bound by variable, not by caption: "&Support" opens the .html page,
            ' "&License Codes" the license-codes page and "Check License Status" the licence dialog.
            AddHandler exit_item.Click, New EventHandler(AddressOf Me.OnExitMenuClick)
            AddHandler video_item.Click, New EventHandler(AddressOf Me.OnVideoInstructionsClick)
            AddHandler support_item.Click, New EventHandler(AddressOf Me.OnWebsiteClick)
            AddHandler license_info.Click, New EventHandler(AddressOf Me.OnLicenseCodesClick)
            AddHandler license_check.Click, New EventHandler(AddressOf Me.OnLicenseMenuClick)
            AddHandler purchase_item.Click, New EventHandler(AddressOf Me.OnAboutClick)

            Menu = mainMenu1
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' sender is late-bound, and End runs only when its caption is exactly "E&amp;xit". End stops
    ''' the program at once, without raising the form's closing events.
    ''' </summary>
    Private Sub OnExitMenuClick(sender As Object, e As EventArgs)
        Try
            Dim s As String = sender.Text.ToString

            If s = "E&xit" Then
                End
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Opens the .url shortcut stored beside the executable by handing it to Process.Start. A
    ''' missing file or any start failure is swallowed.
    ''' </summary>
    Private Sub OnVideoInstructionsClick(sender As Object, e As EventArgs)
        Dim pathname As String

        pathname = Application.StartupPath + "\VIDEO_INSTRUCTIONS.url"

        Try
            Dim pnProcess As New System.Diagnostics.Process
            pnProcess.StartInfo.FileName = pathname
            pnProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            pnProcess.Start()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shows the licence form modally and ignores its result. Only when the status afterwards is -1
    ''' are the lists reloaded through LoadLists.
    ''' </summary>
    Private Sub OnLicenseMenuClick(sender As Object, e As EventArgs)
        Dim dialogresult As DialogResult

        Try
            dialogresult = frm_License.ShowDialog()
            If LICENSE_STATUS = -1 Then
                LoadLists()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Opens the page with Process.Start; any failure to launch it is swallowed.
    ''' </summary>
    Private Sub OnWebsiteClick(sender As Object, e As EventArgs)
        Try
            System.Diagnostics.Process.Start("https://www.vendor.example/camera-cli/video-instructions.html")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Opens the text page with Process.Start; any failure to launch it is swallowed.
    ''' </summary>
    Private Sub OnLicenseCodesClick(sender As Object, e As EventArgs)
        Try
            System.Diagnostics.Process.Start("https://www.vendor.example/camera-cli/license-codes.txt")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The purchase menu item is bound to this handler, which shows AboutForm modally.
    ''' </summary>
    Private Sub OnAboutClick(sender As Object, e As EventArgs)
        Try
            AboutForm.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The licence status is refreshed on each click, before it is tested. Each file is downloaded
    ''' before its reader runs, so the readers load the freshly written copies. The success message
    ''' follows once both reads return.
    ''' </summary>
    Private Sub OnUpdateClick(sender As Object, e As EventArgs) Handles b_download_device_commands.Click
        common_software_license.update_license_status(common_software_license.LICENSE_ACCOUNT_ID, common_software_license.LICENSE_KEY)

        If LICENSE_STATUS = -1 Then
            common_osl.download_file("https://downloads.vendor.example/SASSY_DEVICES.xml", APPLICATION_XML_FILE_PATH + "/" + PRINOFEN_DEVICES_FILE, "", "")
            osm_general1.read_node_commands_xml()
            common_osl.download_file("https://downloads.vendor.example/SASSY_COMMANDS.xml", APPLICATION_XML_FILE_PATH + "/" + PRINOFEN_COMMANDS_FILE, "", "")
            read_device_specification_xml()
            MsgBox("Devices and commands download successfully.", MsgBoxStyle.Information, "Status")
            Exit Sub
        Else
            Dim result As MsgBoxResult = MsgBox("License has EXPIRED." & vbLf & vbLf & "Go to menu TOOLS>TOPIC>CHECK LICENSE STATUS.", MsgBoxStyle.Information, "Status")
        End If
    End Sub
    ''' <summary>
    ''' Any change to the address or credential fields marks the device as unsaved by enabling the
    ''' save button and giving it the updated colour.
    ''' </summary>
    Private Sub OnDeviceEdited(sender As Object, e As EventArgs) Handles o_ip_address.TextChanged, o_ip_userid.TextChanged, o_ip_password.TextChanged
        b_save_device.Enabled = True
        b_save_device.BackColor = button_background_updated
    End Sub
    ''' <summary>
    ''' Changing the make marks the device as unsaved in the same way as editing its address or
    ''' credentials.
    ''' </summary>
    Private Sub OnMakeEdited(sender As Object, e As EventArgs) Handles o_mfg_make.SelectedIndexChanged
        b_save_device.Enabled = True
        b_save_device.BackColor = button_background_updated
    End Sub
    ''' <summary>
    ''' Dir returns "" when the file is absent. Only then is a skeleton written: an ACTIVITY root
    ''' that holds one empty ACTIVITY.SETUP element. An existing file is never overwritten.
    ''' </summary>
    Private Sub CreateSettingsFileIfMissing()
        Try
            If Dir(osm_public_variables.APPLICATION_XML_FILE_PATH + "\" + PRINOFEN_XML_FILE) = "" Then

                '------------------------------------------------------------------------------------------
                '       CREATE XML STREAM
                '       
                Dim xmlTW As New Xml.XmlTextWriter(osm_public_variables.APPLICATION_XML_FILE_PATH + "\" + PRINOFEN_XML_FILE, Nothing)

                xmlTW.Indentation = 2
                xmlTW.Formatting = Xml.Formatting.Indented

                xmlTW.WriteStartDocument()

                xmlTW.WriteStartElement("ACTIVITY")
                xmlTW.WriteStartElement("ACTIVITY.SETUP")
                ' WriteEndElement closes ACTIVITY.SETUP, which is written as an empty element.
                ' WriteEndDocument then closes the still-open ACTIVITY root.
                xmlTW.WriteEndElement()
                xmlTW.WriteEndDocument()
                xmlTW.Close()
                '
                '   XML FILE COMPLETED
                '---------------------------------------
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A new selection discards the previous command line and status before rebuilding. A plain
    ''' text edit (next handler) only rebuilds.
    ''' </summary>
    Private Sub OnClearAndRefresh(sender As Object, e As EventArgs) Handles o_command.SelectedIndexChanged
        o_command_line.Text = ""
        o_device_status.Text = ""
        Call UpdateControlState()
    End Sub
    ''' <summary>
    ''' Typing in the command box rebuilds the command line from the current text without clearing
    ''' the status.
    ''' </summary>
    Private Sub OnRefreshRequested(sender As Object, e As EventArgs) Handles o_command.TextChanged
        UpdateControlState()
    End Sub
    Private Sub UpdateControlState()
        Dim camera_name As String
        Dim camera_type As String
        Dim camera_url As String
        Dim camera_provider_userid As String
        Dim camera_provider_password As String
        Dim camera_provider_ipaddress As String
        Dim camera_provider_token As String
        Dim camera_default_userid As String
        Dim camera_default_password As String
        Dim camera_default_device_ipaddress As String
        Dim camera_default_operating_system_devicename As String
        Dim camera_communications As String
        Dim camera_device_connection As String
        Dim camera_osa As String
        Dim camera_operating_system As String
        Dim camera_directories As String
        Dim camera_device_port As String
        Dim camera_image_url As String
        Dim camera_make As String
        Dim camera_model As String
        Dim camera_default_devicename As String
        Dim camera_option1 As String
        Dim camera_option2 As String
        Dim camera_option3 As String
        Dim camera_option4 As String
        Dim camera_option5 As String
        Dim camera_option6 As String

        ' The camera URL refresh comes first and runs regardless. The command line and button
        ' states change only when both switches are 0.
        If o_mfg_make.Text <> "" And o_mfg_model.Text <> "" Then
            Call osm_general1.get_camera_info(o_mfg_make.Text, o_mfg_model.Text, camera_name, camera_type,
                                  camera_url, camera_provider_userid, camera_provider_password, camera_provider_ipaddress,
                                  camera_provider_token, camera_default_userid, camera_default_password, camera_default_device_ipaddress,
                                  camera_default_operating_system_devicename, camera_communications, camera_device_connection, camera_osa,
                                  camera_operating_system, camera_directories, camera_device_port, camera_image_url,
                                  camera_make, camera_model, camera_default_devicename, camera_option1,
                                  camera_option2, camera_option3, camera_option4, camera_option5, camera_option6)

            o_camera_url.Text = camera_url
        End If

        If PRINOFEN_CLI_SW = 0 And LOAD_SW = 0 Then
            If o_device_name.Text <> "" And o_mfg_make.Text <> "" And o_mfg_model.Text <> "" And o_ip_address.Text <> "" Then
                Dim executable_name As String = ""

                executable_name = input_must_be_enclosed_in_quotes + Application.ExecutablePath + input_must_be_enclosed_in_quotes
                ' Format: Q + path + Q + " -devicename:" + Q + name + Q + " -command:" + Q +
                ' command + Q, where Q is input_must_be_enclosed_in_quotes. The path is the program's own
                ' file as it is written (under Mono the process is the runtime).
                o_command_line.Text = executable_name + " -devicename:" + input_must_be_enclosed_in_quotes + o_device_name.Text + input_must_be_enclosed_in_quotes + " -command:" + input_must_be_enclosed_in_quotes + o_command.Text + input_must_be_enclosed_in_quotes

                b_copy_command.Enabled = True
                b_test_command.Enabled = True
                b_get_photo.Enabled = True

                ' Credentials are needed only when the camera URL contains "username=" or
                ' "password=". The URL was refreshed above for the current make and model.
                If o_camera_url.Text.IndexOf("username=") = -1 And o_camera_url.Text.IndexOf("password=") = -1 Then
                    o_ip_userid.Enabled = False
                    o_ip_password.Enabled = False
                Else
                    o_ip_userid.Enabled = True
                    o_ip_password.Enabled = True
                End If
            Else
                ' Reached when any of name, make, model or IP address is empty. It reverses the
                ' enabling done in OnDeviceNameChanged and clears the command line, status and
                ' image, so nothing stale can be copied or tested.
                b_copy_command.Enabled = False
                b_test_command.Enabled = False
                b_get_photo.Enabled = False

                o_command_line.Text = ""
                o_device_status.Text = ""
                o_device_camera_image.Image = Nothing
                o_ip_userid.Enabled = False
                o_ip_password.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' The emptiness check comes before the licence check, so the expiry message appears only when
    ''' there is something to copy. Clipboard.SetText is therefore never given an empty string. The
    ''' licence status is refreshed on every click.
    ''' </summary>
    Private Sub OnCopyCommandClick(sender As Object, e As EventArgs) Handles b_copy_command.Click
        common_software_license.update_license_status(common_software_license.LICENSE_ACCOUNT_ID, common_software_license.LICENSE_KEY)

        If o_command_line.Text <> "" Then
            If LICENSE_STATUS = -1 Then
                System.Windows.Forms.Clipboard.SetText(o_command_line.Text)
                Dim copied_result As MsgBoxResult = MsgBox("Command-Line copied to the clipboard.", MsgBoxStyle.Information, "Status")
                Exit Sub
            Else
                MsgBox("License has EXPIRED." & vbLf & vbLf & "Go to menu TOOLS>TOPIC>CHECK LICENSE STATUS.", MsgBoxStyle.Information, "Status")
            End If
        Else
            Dim empty_result As MsgBoxResult = MsgBox("No information exist to be copied to the clipboard.", MsgBoxStyle.Information, "Status")
        End If
    End Sub
    ''' <summary>
    ''' A model selection delegates to ResolveSelectedModel, which also handles the UI feedback.
    ''' </summary>
    Private Sub OnMfgSelectionChanged(sender As Object, e As EventArgs) Handles o_mfg_model.SelectedIndexChanged
        ResolveSelectedModel()
    End Sub
    Private Sub ResolveSelectedModel()
        Dim r As Integer

        ' When PRINOFEN_CLI_SW is not 0, the UI feedback is skipped, but the lookup and refresh
        ' still run.
        If PRINOFEN_CLI_SW = 0 Then
            Me.Cursor = Cursors.WaitCursor
            b_save_device.Enabled = True
            b_save_device.BackColor = button_background_updated
            o_command_line.Text = ""
            o_device_status.Text = ""
        End If
        ' Rows match on make and model. Rows with an empty key are
        ' ignored. There is no Exit For, so the last matching row sets o_mfg_model_selected.
        For r = 0 To DeviceDataSet.o_node_commands.Rows.Count - 1
            ' The make and model must match the combo box texts exactly; each matching row
            ' overwrites o_mfg_model_selected in turn.
            If DeviceDataSet.o_node_commands("key", r).Value <> "" Then
                If DeviceDataSet.o_node_commands("make", r).Value = o_mfg_make.Text Then
                    If DeviceDataSet.o_node_commands("model", r).Value = o_mfg_model.Text Then
                        o_mfg_model_selected.Text = DeviceDataSet.o_node_commands("activity", r).Value
                    End If
                End If
            End If
        Next r

        ' The refresh runs after the lookup, so the camera URL and command line reflect the newly
        ' chosen make and model.
        Call UpdateControlState()

        ' The cursor is reset unconditionally, including when PRINOFEN_CLI_SW is not 0 and the
        ' wait cursor was never set.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Delegates the photo request to FetchCameraPhoto.
    ''' </summary>
    Private Sub OnPhotoRequestClick(sender As Object, e As EventArgs) Handles b_get_photo.Click
        Call FetchCameraPhoto()
    End Sub
End Class
