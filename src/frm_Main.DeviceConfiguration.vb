' Keeps the form's device list: the grid DeviceDataSet.o_node_list holds one row per device, and
' save_device_xml rewrites the devices XML file from it, encrypting each stored field. Handlers
' tie the edit controls to that grid. o_device_name_selected holds the name of the device in use:
' it turns the delete button on or off, and it tells DeleteDeviceClicked which grid row and list
' entry to remove before that handler saves the file and resets the form. The make and model lists
' are filled from the command grid o_node_commands, using only rows whose activity is "Get Cameras
' List", and picking a make reloads the models for it. The new-device button clears the name and
' detail fields and disables the action buttons.
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "DEVICE CONFIGURATION..."

    'CREATE THE DEVICES XML CONFIG FILE
    Public Sub save_device_xml()
        ' Rebuilds the devices file from the grid, encrypting every field. Errors are
        ' logged and never raised to the caller.
        Try
            ' Written whenever the grid has a row, its new-row placeholder included, so a delete
            ' that leaves no device writes an empty list.
            If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.Count > 0 Then
                Try
                    ' The path joins the application XML folder and the devices file name with a
                    ' backslash. Any failure here or further down in this block is caught by the
                    ' matching Catch, logged, and followed by a half-second pause.
                    Dim newXmlFile As String = osm_public_variables.APPLICATION_XML_FILE_PATH & "\" & common_prinofen.PRINOFEN_XML_DEVICES
                    ' With a Nothing encoding the writer uses UTF-8. It creates the file or
                    ' overwrites an existing one, so each save replaces the whole device list
                    ' instead of appending to it.
                    Dim writeXML As System.Xml.XmlTextWriter = New System.Xml.XmlTextWriter(newXmlFile, Nothing)
                    ' The two-character indentation only takes effect because Formatting is set to
                    ' Indented on the next line.
                    writeXML.Indentation = 2
                    writeXML.Formatting = System.Xml.Formatting.Indented
                    writeXML.WriteStartDocument()
                    ' The root element gets the current user profile name as an attribute, and
                    ' this is written before any device child.
                    writeXML.WriteStartElement("devices")
                    writeXML.WriteStartAttribute("user_profile_name")
                    writeXML.WriteString(osm_public_variables.USER_PROFILE_NAME)
                    writeXML.WriteEndAttribute()
                    Try
                        For y = 0 To Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.Count - 1
                            ' Rows with an empty name produce no device element, and this includes
                            ' the grid's new-row placeholder.
                            If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(0, y).Value <> "" Then
                                ' Rows whose column 36 holds "camera" are left out of the
                                ' rewritten file and are only logged as deleted. Any other value,
                                ' including an empty one, is written.
                                If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(36, y).Value <> "camera" Then
                                    Try
                                        ' Each field is encrypted on its own with the same
                                        ' shared settings. Empty values are encrypted too, so
                                        ' every device element carries all six children.
                                        ' Columns used: 0 name, 47 make, 48 model, 5 address,
                                        ' 28 user id, 29 password; read_device_xml reads
                                        ' each back into the same column.
                                        writeXML.WriteStartElement("device")
                                        If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(0, y).Value = "" Then
                                            writeXML.WriteElementString("device_name", RijndaelSimple.Encrypt("", encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        Else
                                            writeXML.WriteElementString("device_name", RijndaelSimple.Encrypt(Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(0, y).Value, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        End If
                                        ' Column 47 is stored under logon_userid and column 48
                                        ' under logon_password. Anything that reads the file has
                                        ' to look up these element names.
                                        If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(47, y).Value = "" Then
                                            writeXML.WriteElementString("logon_userid", RijndaelSimple.Encrypt("", encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        Else
                                            writeXML.WriteElementString("logon_userid", RijndaelSimple.Encrypt(Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(47, y).Value, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        End If
                                        If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(48, y).Value = "" Then
                                            writeXML.WriteElementString("logon_password", RijndaelSimple.Encrypt("", encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        Else
                                            writeXML.WriteElementString("logon_password", RijndaelSimple.Encrypt(Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(48, y).Value, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        End If
                                        If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(5, y).Value = "" Then
                                            writeXML.WriteElementString("ip_address", RijndaelSimple.Encrypt("", encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        Else
                                            writeXML.WriteElementString("ip_address", RijndaelSimple.Encrypt(Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(5, y).Value, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        End If
                                        ' Column 28 is written as server_url_path and column 29 as
                                        ' image_argument.
                                        If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(28, y).Value = "" Then
                                            writeXML.WriteElementString("server_url_path", RijndaelSimple.Encrypt("", encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        Else
                                            writeXML.WriteElementString("server_url_path", RijndaelSimple.Encrypt(Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(28, y).Value, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        End If
                                        If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(29, y).Value = "" Then
                                            writeXML.WriteElementString("image_argument", RijndaelSimple.Encrypt("", encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        Else
                                            writeXML.WriteElementString("image_argument", RijndaelSimple.Encrypt(Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(29, y).Value, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize))
                                        End If
                                        ' This closes the current device element. It must run
                                        ' before the next row opens its own element, or the next
                                        ' device would be nested inside this one.
                                        writeXML.WriteEndElement()
                                    Catch ex As Exception
                                        ' A failure on one row is logged, and the loop goes on to
                                        ' the next row.
                                        osm_general1.log("", "problem writing camera to xml")
                                    End Try
                                Else
                                    ' Nothing is written for this row; only its name is logged.
                                    osm_general1.log("", "(2) delete device : " & Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(0, y).Value)
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        ' If the loop fails partway, the root is still closed and the file is
                        ' finished with the devices written so far.
                        osm_general1.log("", "problem writing camera list to xml")
                    End Try
                    ' The closing order matters: first the root element, then the document, then
                    ' Close, which flushes the buffered text to the file and releases it.
                    writeXML.WriteEndElement()
                    writeXML.WriteEndDocument()
                    writeXML.Close()
                    ' Copying the edited name into the selected-name box marks it as the current
                    ' device. Its TextChanged handler then enables the delete button when the name
                    ' is not empty.
                    o_device_name_selected.Text = o_device_name.Text
                Catch exc As Exception
                    osm_general1.log("", "problem writing xml to file")
                    ' After a write failure, the calling thread pauses for half a second before
                    ' the method returns.
                    Threading.Thread.Sleep(500)
                End Try
            End If
        Catch ex As Exception
            ' Failures outside the inner block end up here, and the full exception text is logged.
            osm_general1.log("", "issue with cam.." & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This fires on every text change of the device-name box, whether the user types, picks from
    ''' the list, or code sets it, as NewDeviceClicked does. After LoadSelectedDevice runs, the save
    ''' button is enabled and given the updated colour to show unsaved changes.
    ''' </summary>
    Private Sub OnDeviceNameEdited(sender As System.Object, e As System.EventArgs) Handles o_device_name.TextChanged
        LoadSelectedDevice()
        b_save_device.Enabled = True
        b_save_device.BackColor = common_prinofen.button_background_updated
    End Sub

    Private Sub DeleteDeviceClicked(sender As System.Object, e As System.EventArgs) Handles b_delete_device.Click
        ' Nothing is changed unless the user answers Yes.
        If MsgBox("Do you really want to delete this device ?", MsgBoxStyle.YesNo, "Delete Device") = MsgBoxResult.Yes Then
            ' Only the first grid row whose name equals the selected name is removed. Exit For is
            ' required: RemoveAt shifts later rows up while the loop bound was fixed at the start,
            ' so continuing would index past the last row. For example, with rows A, B, C and B
            ' selected, index 1 is removed and A, C remain.
            For y = 0 To Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.Count - 1
                If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(0, y).Value <> "" Then
                    If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list(0, y).Value = o_device_name_selected.Text Then
                        Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.RemoveAt(y)
                        Exit For
                    End If
                End If
            Next y
            ' The same first-match removal is applied to the name list, so the deleted device can
            ' no longer be picked. Exit For is needed here for the same reason.
            For y = 0 To o_device_name.Items.Count - 1
                If o_device_name.Items(y) = o_device_name_selected.Text Then
                    o_device_name.Items.RemoveAt(y)
                    Exit For
                End If
            Next
            ' The grid is saved only after its row is gone, so the rewritten file lists just the
            ' remaining devices.
            save_device_xml()
            ' The reset clears the selected name, which disables delete. The colour is set after
            ' the reset so that the save button ends up shown as normal.
            ResetDeviceForm()
            b_save_device.BackColor = common_prinofen.button_background_normal
        End If
    End Sub

    ''' <summary>
    ''' Clears the detail fields and the image and disables the action buttons. It leaves the
    ''' device-name box and the make and model list items as they are, so callers that want an empty
    ''' name clear it themselves.
    ''' </summary>
    Private Sub ResetDeviceForm()
        Me.Refresh()
        ' Clearing this box also fires UpdateDeleteButtonState, which already disables the delete
        ' button.
        o_device_name_selected.Text = ""
        o_mfg_make.Text = ""
        o_mfg_model.Text = ""
        o_ip_address.Text = ""
        o_ip_userid.Text = ""
        o_ip_password.Text = ""
        o_command_line.Text = ""
        o_device_status.Text = ""
        o_device_camera_image.Image = Nothing
        b_copy_command.Enabled = False
        b_delete_device.Enabled = False
        b_get_photo.Enabled = False
        b_save_device.Enabled = False
        b_test_command.Enabled = False
    End Sub

    ''' <summary>
    ''' Delete is enabled exactly while a device name is selected. This runs for user and code
    ''' changes alike, including those made by save_device_xml and ResetDeviceForm.
    ''' </summary>
    Private Sub UpdateDeleteButtonState(sender As System.Object, e As System.EventArgs) Handles o_device_name_selected.TextChanged
        If o_device_name_selected.Text <> "" Then
            b_delete_device.Enabled = True
        Else
            b_delete_device.Enabled = False
        End If
    End Sub

    Private Sub NewDeviceClicked(sender As System.Object, e As System.EventArgs) Handles b_clear.Click
        ' Clearing the name fires OnDeviceNameEdited, which enables save and gives it the updated
        ' colour. The reset then disables save and the colour line restores normal, so these three
        ' steps must stay in this order. If the name was already empty, no TextChanged fires.
        o_device_name.Text = ""
        ResetDeviceForm()
        b_save_device.BackColor = common_prinofen.button_background_normal
    End Sub

    ''' <summary>
    ''' Collects each distinct make of rows whose activity is "Get Cameras List",
    ''' ignoring rows with an empty key. The list is not cleared first, so repeated calls
    ''' add only makes not already present.
    ''' </summary>
    Private Sub LoadMakeItems()
        ' Here the columns are read by name, unlike the numeric indexes used for the device grid.
        For x = 0 To Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands.Rows.Count - 1
            If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("key", x).Value <> "" Then
                If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("activity", x).Value = "Get Cameras List" Then
                    ' y works as a found flag: 0 means the make is not yet listed, and -1 means a
                    ' match ended the scan. For example, matching rows with makes X, X, Y add X,
                    ' skip the second X, and then add Y.
                    Dim y As Integer
                    y = 0
                    For z = 0 To o_mfg_make.Items.Count - 1
                        If o_mfg_make.Items(z) = Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("make", x).Value Then
                            y = -1
                            Exit For
                        End If
                    Next z
                    If y = 0 Then
                        o_mfg_make.Items.Add(Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("make", x).Value)
                    End If
                End If
            End If
        Next x
    End Sub

    ''' <summary>
    ''' Runs on each make change. The model list and text are cleared first, then filled with
    ''' distinct models of command rows whose make equals the chosen make.
    ''' </summary>
    Private Sub LoadModelItems(sender As System.Object, e As System.EventArgs) Handles o_mfg_make.SelectedIndexChanged
        ' Clearing both the items and the text first means a model from the previous make is no
        ' longer shown or selectable.
        o_mfg_model.Items.Clear()
        o_mfg_model.Text = ""
        For x = 0 To Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands.Rows.Count - 1
            If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("key", x).Value <> "" Then
                If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("activity", x).Value = "Get Cameras List" Then
                    ' Only rows whose make equals the combo's current text exactly are used. If no
                    ' row matches, the model list stays empty.
                    If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("make", x).Value = o_mfg_make.Text Then
                        ' This is the same found flag as in LoadMakeItems: 0 adds the model, and
                        ' -1 means it is already listed. For example, with make X chosen and rows
                        ' X/M1, X/M1, Y/M2, X/M3, the list becomes M1, M3.
                        Dim y As Integer
                        y = 0
                        For z = 0 To o_mfg_model.Items.Count - 1
                            If o_mfg_model.Items(z) = Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("model", x).Value Then
                                y = -1
                                Exit For
                            End If
                        Next z
                        If y = 0 Then
                            o_mfg_model.Items.Add(Resources.AppHost.ContentPanel.DeviceDataSet.o_node_commands("model", x).Value)
                        End If
                    End If
                End If
            End If
        Next x
    End Sub
#End Region

End Class
