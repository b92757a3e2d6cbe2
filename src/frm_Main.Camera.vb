' Loads one device's camera snapshot into the main form and saves a time-stamped copy, runs a
' typed command under a licence check and writes the resulting status to a file, and loads or adds
' device records. Device data moves from the o_node_list and o_node_commands grids in
' AppHost.ContentPanel.DeviceDataSet into the form's boxes, and from those boxes into snapshot
' URLs, file names and new grid records. Module-level values such as PRINOFEN_NODE_MODE,
' PRINOFEN_STATUS_FILE_NAME, PRINOFEN_CLI_SW and LICENSE_STATUS carry state between handlers.
' UpdateControlState is called at the end of the selection and reset routines to refresh the
' controls.
Imports System.IO
Imports System.Net
Imports Resources

Partial Public Class frm_Main
    Inherits Form

    ''' <summary>
    ''' Any non-empty text here makes FetchCameraPhoto use the camera URL exactly as typed, with no
    ''' address or credential substitution and no saved copy.
    ''' </summary>
    Friend WithEvents wcr_id As TextBox

    ''' <summary>
    ''' Shows a wait cursor, puts one snapshot into o_device_camera_image and sets o_device_status.
    ''' If wcr_id and the IP address are both empty, it only toggles the cursor and leaves the
    ''' status and image as they were.
    ''' </summary>
    Private Sub FetchCameraPhoto()
        Dim snapshot_url As String
        Dim device_ip_address As String
        Dim userid As String
        Dim password As String
        ' The WebClient is used only in the wcr_id branch. The address branch reads its image
        ' through get_image_stream.
        Dim webClient As New System.Net.WebClient()
        Cursor = Cursors.WaitCursor

        Try
            device_ip_address = o_ip_address.Text
            Dim photo_name As String
            Dim photo_datetime As DateTime
            Dim photo_month As String
            Dim photo_day As String
            Dim photo_hour As String
            Dim photo_minute As String
            Dim photo_second As String
            Dim photo_am_pm As String
            Dim imageBitMap As Bitmap
            If wcr_id.Text <> "" Then
                snapshot_url = o_camera_url.Text
                ' The same URL is requested through get_url_content before the image itself is
                ' downloaded on the next line.
                get_url_content(snapshot_url, StringDecoder.DecodeString(26567))
                ' DownloadData reads the whole body into memory, and the bitmap is decoded from a
                ' MemoryStream. A body that is not an image throws into the outer Catch, which
                ' also shows a message box.
                imageBitMap = System.Drawing.Bitmap.FromStream(New MemoryStream(webClient.DownloadData(snapshot_url)))
                o_device_camera_image.Image = imageBitMap
                o_device_status.Text = StringDecoder.DecodeString(32849)
            Else
                If device_ip_address <> "" Then
                    Try
                        Dim response As HttpWebResponse

                        userid = o_ip_userid.Text
                        password = o_ip_password.Text
                        ' The placeholders in the o_camera_url template are replaced with the
                        ' address, user and password. The credentials can therefore be part of the
                        ' requested URL.
                        snapshot_url = FillCameraPlaceholders(o_camera_url.Text, device_ip_address, userid, password)
                        response = get_image_stream(snapshot_url)
                        imageBitMap = System.Drawing.Bitmap.FromStream(response.GetResponseStream())
                        o_device_camera_image.Image = imageBitMap
                        ' Closing the response frees its connection for the next request.
                        response.Close()

                        ' Now is read once, so every part of the file name comes from the same
                        ' instant. Reading it once per field could mix values across a minute or
                        ' day boundary.
                        photo_datetime = Now
                        ' Each one-digit component gets the same decoded string prefixed: month 3
                        ' gets the prefix, month 11 stays as is. Hour is DateTime.Hour (0–23), so
                        ' 15 stays 15 even though a marker string is added to the name below.
                        If photo_datetime.Month.ToString.Length = 1 Then
                            photo_month = StringDecoder.DecodeString(20377) & photo_datetime.Month
                        Else
                            photo_month = photo_datetime.Month
                        End If
                        If photo_datetime.Day.ToString.Length = 1 Then
                            photo_day = StringDecoder.DecodeString(20377) & photo_datetime.Day
                        Else
                            photo_day = photo_datetime.Day
                        End If
                        If photo_datetime.Hour.ToString.Length = 1 Then
                            photo_hour = StringDecoder.DecodeString(20377) & photo_datetime.Hour
                        Else
                            photo_hour = photo_datetime.Hour
                        End If
                        If photo_datetime.Minute.ToString.Length = 1 Then
                            photo_minute = StringDecoder.DecodeString(20377) & photo_datetime.Minute
                        Else
                            photo_minute = photo_datetime.Minute
                        End If
                        If photo_datetime.Second.ToString.Length = 1 Then
                            photo_second = StringDecoder.DecodeString(20377) & photo_datetime.Second
                        Else
                            photo_second = photo_datetime.Second
                        End If
                        ' The marker is looked for in the culture-dependent output of
                        ' photo_datetime.ToString. If that format never contains it, the other
                        ' decoded string is always chosen.
                        If photo_datetime.ToString.ToUpper.IndexOf(StringDecoder.DecodeString(21977)) > -1 Then
                            photo_am_pm = StringDecoder.DecodeString(21977)
                        Else
                            photo_am_pm = StringDecoder.DecodeString(21982)
                        End If

                        ' Order: device name, a decoded separator, the unpadded year, month, day,
                        ' marker, hour, minute, second, then a decoded suffix.
                        photo_name = o_device_name.Text & StringDecoder.DecodeString(19956) & photo_datetime.Year & photo_month & photo_day & photo_am_pm &
                                       photo_hour & photo_minute & photo_second & StringDecoder.DecodeString(20814)

                        ' These eight removals are the same as in SetStatusFileName, so the photo
                        ' name and the status file name are cleaned by identical rules. Keep the
                        ' two lists in step.
                        photo_name = photo_name.Replace(StringDecoder.DecodeString(19922), "")
                        photo_name = photo_name.Replace(StringDecoder.DecodeString(19256), "")
                        photo_name = photo_name.Replace(StringDecoder.DecodeString(19959), "")
                        photo_name = photo_name.Replace(StringDecoder.DecodeString(19962), "")
                        photo_name = photo_name.Replace(StringDecoder.DecodeString(19894), "")
                        photo_name = photo_name.Replace(StringDecoder.DecodeString(18777), "")
                        photo_name = photo_name.Replace(StringDecoder.DecodeString(19907), "")
                        photo_name = photo_name.Replace(StringDecoder.DecodeString(19879), "")
                        ' The displayed image is saved, not the response stream. The string
                        ' joining folder and name is one of the strings just removed from
                        ' photo_name, so the name cannot contain that joiner.
                        o_device_camera_image.Image.Save(PRINOFEN_PHOTO_FOLDER & StringDecoder.DecodeString(19922) & photo_name)

                        o_device_status.Text = StringDecoder.DecodeString(32849)
                    Catch ex As Exception
                        o_device_status.Text = StringDecoder.DecodeString(32885)
                        o_device_camera_image.Image = Nothing
                    End Try
                End If
            End If

        Catch ex As Exception
            ' Reached only from the wcr_id branch or from code outside the inner Try. It clears
            ' the image, sets the failure status and shows a message.
            Dim _USER_INPUT As MsgBoxResult
            o_device_status.Text = StringDecoder.DecodeString(32885)
            o_device_camera_image.Image = Nothing
            _USER_INPUT = MsgBox(StringDecoder.DecodeString(32900), vbOKOnly, StringDecoder.DecodeString(32995))
        End Try
        ' This is not in a Finally, but neither Catch rethrows, so the cursor is reset after each
        ' handled failure too.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills a camera URL template's address, user and password placeholders.
    ''' </summary>
    Private Function FillCameraPlaceholders(ByVal template As String, ByVal device_ip_address As String, ByVal userid As String, ByVal password As String) As String
        ' Replacements run in the order address, user, password. If the address value contains the
        ' user placeholder text, the second Replace rewrites that text too.
        Return template.Replace(StringDecoder.DecodeString(32862), device_ip_address).Replace(StringDecoder.DecodeString(32622), userid).Replace(StringDecoder.DecodeString(32635), password)
    End Function

    ''' <summary>
    ''' Only with a valid licence is the upper-cased status text written to
    ''' PRINOFEN_STATUS_FILE_NAME under APPLICATION_XML_FILE_PATH. Otherwise nothing is saved and a
    ''' message is shown.
    ''' </summary>
    Private Sub CheckLicenseAndSaveStatus()
        Dim license_file_contents(9) As String
        Dim license_file_headers(9) As String
        Dim _USER_INPUT As MsgBoxResult


        ' LICENSE_STATUS is read right after update_license_status runs with the stored account id
        ' and key.
        Call update_license_status(LICENSE_ACCOUNT_ID, LICENSE_KEY)
        If LICENSE_STATUS = True Then
            ' PRINOFEN_STATUS_FILE_NAME must already be set; RunTestCommand calls
            ' SetStatusFileName first. Only the written text is upper-cased; o_device_status keeps
            ' its case.
            Call save_generic_file(o_device_status.Text.ToUpper, PRINOFEN_STATUS_FILE_NAME, APPLICATION_XML_FILE_PATH, StringDecoder.DecodeString(24302))
        Else
            _USER_INPUT = MsgBox(StringDecoder.DecodeString(33034),
                                            vbOKOnly + vbCritical, StringDecoder.DecodeString(33081))

        End If
    End Sub

    ''' <summary>
    ''' The order matters. The status file name is built from the current device name, the command
    ''' line runs, then the status is saved under that name. Saving before SetStatusFileName would
    ''' reuse the file name from the previous run.
    ''' </summary>
    Private Sub RunTestCommand(sender As System.Object, e As System.EventArgs) Handles b_test_command.Click
        Dim license_file_contents(9) As String
        Dim license_file_headers(2) As String
        Dim _USER_INPUT As MsgBoxResult

        Cursor = Cursors.WaitCursor
        ' Both switches are reset to -1 even when the command line is empty and nothing else runs.
        PRINOFEN_CMD_SW = -1
        PRINOFEN_STATUS_SW = -1
        '
        If o_command_line.Text <> "" Then
            Call update_license_status(LICENSE_ACCOUNT_ID, LICENSE_KEY)
            If LICENSE_STATUS = True Then
                ' Clearing first means the saved status holds nothing from an earlier run unless
                ' RunCommandLine sets it.
                o_device_status.Text = ""
                PRINOFEN_STATUS_SW = -1
                '
                Call SetStatusFileName()
                '
                Call RunCommandLine()
                ' The licence is checked a second time inside, so saving can still be refused
                ' after the command has run. The information message below is shown either way.
                Call CheckLicenseAndSaveStatus()
                MsgBox(StringDecoder.DecodeString(33108),
                                                vbOKOnly + vbInformation, StringDecoder.DecodeString(32495))
            Else
                _USER_INPUT = MsgBox(StringDecoder.DecodeString(33034),
                                                vbOKOnly + vbCritical, StringDecoder.DecodeString(33081))
            End If
        Else
            _USER_INPUT = MsgBox(StringDecoder.DecodeString(33223),
                                            vbOKOnly + vbCritical, StringDecoder.DecodeString(33298))
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The status file's name: the device name between two hidden strings, cleaned and upper-cased.
    ''' </summary>
    Private Sub SetStatusFileName()
        ' Upper-casing runs last, so each case-sensitive Replace matches the name in its original
        ' case. A device name that differs from a decoded string only in case keeps that text.
        PRINOFEN_STATUS_FILE_NAME = StringDecoder.DecodeString(31742) & o_device_name.Text & StringDecoder.DecodeString(29550)
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.Replace(StringDecoder.DecodeString(19922), "")
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.Replace(StringDecoder.DecodeString(19256), "")
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.Replace(StringDecoder.DecodeString(19959), "")
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.Replace(StringDecoder.DecodeString(19962), "")
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.Replace(StringDecoder.DecodeString(19894), "")
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.Replace(StringDecoder.DecodeString(18777), "")
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.Replace(StringDecoder.DecodeString(19907), "")
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.Replace(StringDecoder.DecodeString(19879), "")
        PRINOFEN_STATUS_FILE_NAME = PRINOFEN_STATUS_FILE_NAME.ToUpper
    End Sub

    ''' <summary>
    ''' With PRINOFEN_CLI_SW at 0 it first clears the command line and status and marks the save
    ''' button as changed. It then looks up the node mode for the selected make and model and sets
    ''' the controls to match.
    ''' </summary>
    Private Sub UpdateCommandMode(sender As Object, e As EventArgs) Handles o_mfg_model.SelectedIndexChanged
        Dim row_loop As Integer

        If PRINOFEN_CLI_SW = 0 Then
            o_command_line.Text = ""
            o_device_status.Text = ""
            b_save_device.BackColor = button_background_updated
        End If

        ' The first row with a non-empty key whose make and model equal the current selection
        ' supplies the node mode.
        For row_loop = 0 To AppHost.ContentPanel.DeviceDataSet.o_node_commands.Rows.Count - 1
            If AppHost.ContentPanel.DeviceDataSet.o_node_commands.Item("key", row_loop).Value <> "" Then
                If AppHost.ContentPanel.DeviceDataSet.o_node_commands.Item("make", row_loop).Value = o_mfg_make.Text Then
                    If AppHost.ContentPanel.DeviceDataSet.o_node_commands.Item("model", row_loop).Value = o_mfg_model.Text Then
                        PRINOFEN_NODE_MODE = AppHost.ContentPanel.DeviceDataSet.o_node_commands.Item("node_mode", row_loop).Value
                        Exit For
                    End If
                End If
            End If
        Next
        ' When no row matched, PRINOFEN_NODE_MODE still holds the previous mode, so the controls
        ' follow that old value. A value matching neither case changes no controls here.
        Select Case PRINOFEN_NODE_MODE
            Case StringDecoder.DecodeString(33325)
                o_command.Enabled = False
                b_get_photo.Enabled = True
            Case StringDecoder.DecodeString(33330)
                ' Commands are loaded before o_command is enabled, so the list is filled before
                ' the user can pick from it.
                Call LoadDeviceCommands()
                o_command.Enabled = True
        End Select
        ' Runs after every mode branch, and also when no case matched.
        Call UpdateControlState()

    End Sub

    ''' <summary>
    ''' Clearing runs before loading, so fields a matched row does not set keep their reset values.
    ''' The save button is reset last, because setting o_mfg_model during loading can fire
    ''' UpdateCommandMode, which may mark it as changed.
    ''' </summary>
    Private Sub ReloadDeviceSelection(sender As Object, e As EventArgs) Handles o_device_name.SelectedIndexChanged
        Call ResetDeviceForm()
        Call LoadSelectedDevice()
        Call UpdateControlState()
        b_save_device.BackColor = button_background_normal
    End Sub

    ''' <summary>
    ''' Copies the first o_node_list row whose column 0 equals the selected name. Unlike SaveDevice,
    ''' neither side is upper-cased here. Column indexes 5, 28, 29, 47 and 48 match the argument
    ''' positions of the address, user, password, make and model in SaveDevice's
    ''' add_node_list_record call. With no match, the form keeps its current values.
    ''' </summary>
    Private Sub LoadSelectedDevice()
        Dim row_loop As Integer

        For row_loop = 0 To AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.Count - 1
            If AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(0, row_loop).Value <> "" Then
                If AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(0, row_loop).Value = o_device_name.Text Then
                    o_device_name_selected.Text = o_device_name.Text
                    o_mfg_make.Text = AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(47, row_loop).Value
                    o_mfg_model.Text = AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(48, row_loop).Value
                    o_ip_address.Text = AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(5, row_loop).Value
                    o_ip_userid.Text = AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(28, row_loop).Value
                    o_ip_password.Text = AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(29, row_loop).Value
                    Exit For
                End If
            End If
        Next
        Call UpdateControlState()
    End Sub

    ''' <summary>
    ''' UpdateControlState runs after the three buttons are enabled, so any state it sets overrides
    ''' those assignments.
    ''' </summary>
    Private Sub ResetCommandControls()
        o_command_line.Text = ""
        o_device_status.Text = ""
        b_copy_command.Enabled = True
        b_test_command.Enabled = True
        b_get_photo.Enabled = True
        Call UpdateControlState()
    End Sub

    ''' <summary>
    ''' This is the same clearing as at the start of UpdateCommandMode. Only when PRINOFEN_CLI_SW is
    ''' 0 are the command line and status cleared and the save button marked as changed.
    ''' </summary>
    Private Sub OnCliModeChanged(sender As System.Object, e As System.EventArgs)
        If PRINOFEN_CLI_SW = 0 Then
            o_command_line.Text = ""
            o_device_status.Text = ""
            b_save_device.BackColor = button_background_updated
        End If
    End Sub

    ''' <summary>
    ''' Adds a record only when no row has the same name ignoring case, then always calls
    ''' save_device_xml. An existing name's row is left as it is by this method.
    ''' </summary>
    Private Sub SaveDevice(sender As System.Object, e As System.EventArgs) Handles b_save_device.Click
        Dim row_loop As Integer
        ' Starts at 0 and becomes -1 on a match, so 0 after the loop means the name is new.
        Dim device_found As Integer

        If o_device_name.Text <> "" Then
            For row_loop = 0 To AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.Count - 1
                If AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(0, row_loop).Value <> "" Then
                    If AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(0, row_loop).Value.ToString.ToUpper = o_device_name.Text.ToUpper Then
                        device_found = -1
                        Exit For
                    End If
                End If
            Next
            If device_found = 0 Then
                ' Arguments are positional. Both date slots get the current time, and every slot
                ' not taken from the form is an empty string.
                Call add_node_list_record(o_device_name.Text, "", "", "", "", o_ip_address.Text,
                                          "", "", "", "", "", "", "", "",
                                          Now, Now,
                                          "", "", "", "", "", "", "", "", "", "", "", "",
                                          o_ip_userid.Text, o_ip_password.Text,
                                          "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                                          o_mfg_make.Text, o_mfg_model.Text,
                                          "", "", "", "", "", "", "", "", "", "", "", "")
            End If
            Call save_device_xml()
            b_save_device.BackColor = button_background_normal
        Else
            ' With an empty device name, nothing is added or written; the message is shown and the
            ' save button keeps its colour.
            MsgBox(StringDecoder.DecodeString(33335), vbOKOnly + vbExclamation, StringDecoder.DecodeString(33513))
        End If
    End Sub

End Class
