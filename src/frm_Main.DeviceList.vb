' Keeps the device grid and the Device ID drop-down list matched to an encrypted device XML file.
' read_device_xml loads each "device" element, decrypts its known child elements and passes each
' device to add_node_list_record. That method either appends a new 61-cell grid row and a list
' entry, or, when a row's first cell equals the selected-name box, rewrites that row from the
' device info panel's controls. read_device_xml blanks the selected-name box for the whole load
' and restores it afterwards, so a load only appends. Both methods share the grid, the panel
' controls and the log.
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes one value per grid column, in column order. The two arguments after device_is_hidden
    ''' are replaced by empty strings, and column 33 receives placeholder1. When an existing row
    ''' matches, none of the arguments are used and the row is refreshed from the panel's controls
    ''' instead. Any exception is caught and logged, so callers never see it.
    ''' </summary>
    Public Shared Sub add_node_list_record(ByVal device_name, ByVal node_name, ByVal node_location, ByVal command_class, ByVal node_reference_id, ByVal node_id, ByVal node_type_string, ByVal node_status_value, ByVal node_status_text, ByVal device_is_hidden, ByVal placeholder1, ByVal placeholder2, ByVal node_relationship, ByVal node_system_subcategory, ByVal last_change_date, ByVal last_scan_date, ByVal previous_status_value, ByVal prefix_string, ByVal postfix_string, ByVal device_mfg_name, ByVal device_mfg_id, ByVal device_mfg_product_type, ByVal device_mfg_product_id, ByVal node_customer_category, ByVal node_allow_remote_control, ByVal device_image_filename, ByVal category_image_filename, ByVal node_system_category, ByVal userid, ByVal password, ByVal zwave_interview_status, ByVal dashboard_value_display, ByVal web_url, ByVal placeholder3, ByVal node_active_alert, ByVal index_string, ByVal cloud_update_flag, ByVal offline_flag, ByVal send_alert, ByVal pending_command, ByVal default_value, ByVal command_set_parameter_1, ByVal command_set_parameter_2, ByVal command_set_parameter_3, ByVal command_set_parameter_4, ByVal command_set_parameter_5, ByVal access_token, ByVal mfg_make, ByVal mfg_model, ByVal unique_id, ByVal category_enabled, ByVal device_enabled, ByVal motion_sensitivity, ByVal instance_id, ByVal scan_delay, ByVal pre_search_value, ByVal post_search_value, ByVal number_value, ByVal system_type, ByVal record_status_data, ByVal record_other_data)
        ' Starts at 0, which is False. A match stores True, which is -1 as an Integer, and the
        ' test after the loop treats that as not False.
        Dim match_found As Integer
        Try
            ' Rows are scanned from the top, and only the first row whose name equals the
            ' selected-name box is changed.
            For q = 0 To Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.Count - 1

                ' Rows with an empty first cell are skipped, so an empty selected-name box can
                ' never match a row; read_device_xml relies on this to force appends.
                If Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(0, q).Value <> "" Then
                    Select Case True
                        ' Example: with the selected box holding "Hall" and the name box holding
                        ' "Porch", the row named "Hall" is renamed "Porch" and takes the panel's
                        ' IP, logon and make/model values.
                        Case Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(0, q).Value = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_device_name_selected.Text
                            match_found = True
                            ' The columns written here are 0 (name), 5 (node_id, holding the IP),
                            ' 28 (userid), 29 (password), 47 (mfg_make) and 48 (mfg_model), the
                            ' same positions newRow fills below.
                            Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(0, q).Value = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_device_name.Text
                            Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(5, q).Value = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_ip_address.Text
                            Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(28, q).Value = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_ip_userid.Text
                            Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(29, q).Value = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_ip_password.Text
                            Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(47, q).Value = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_mfg_make.Text
                            Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Item(48, q).Value = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_mfg_model.Text
                            ' Every entry in the Device ID list equal to the old name is renamed,
                            ' not only the first, so the list follows the renamed row.
                            For j1 = 0 To Resources.AppHost.ContentPanel.DeviceInfoPanel.o_device_name.Items.Count - 1
                                Select Case True
                                    Case Resources.AppHost.ContentPanel.DeviceInfoPanel.o_device_name.Items(j1) = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_device_name_selected.Text
                                        Resources.AppHost.ContentPanel.DeviceInfoPanel.o_device_name.Items(j1) = Resources.AppHost.ContentPanel.DeviceInfoPanel.o_device_name.Text
                                End Select
                            Next
                            ' Ends the scan, so later rows with the same name are left unchanged.
                            Exit For
                    End Select

                End If

            Next
            ' Reached with False only when no row matched; a matched device is updated in place
            ' and never duplicated.
            If match_found = False Then
                ' The array follows the grid's column order. Indices 10 and 11 are fixed empty
                ' strings and index 33 is placeholder1, giving 61 cells.
                Dim newRow As String() = New String() {device_name, node_name, node_location, command_class, node_reference_id, node_id, node_type_string, node_status_value, node_status_text, device_is_hidden, "", "", node_relationship, node_system_subcategory, last_change_date, last_scan_date, previous_status_value, prefix_string, postfix_string, device_mfg_name, device_mfg_id, device_mfg_product_type, device_mfg_product_id, node_customer_category, node_allow_remote_control, device_image_filename, category_image_filename, node_system_category, userid, password, zwave_interview_status, dashboard_value_display, web_url, placeholder1, node_active_alert, index_string, cloud_update_flag, offline_flag, send_alert, pending_command, default_value, command_set_parameter_1, command_set_parameter_2, command_set_parameter_3, command_set_parameter_4, command_set_parameter_5, access_token, mfg_make, mfg_model, unique_id, category_enabled, device_enabled, motion_sensitivity, instance_id, scan_delay, pre_search_value, post_search_value, number_value, system_type, record_status_data, record_other_data}
                Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.Add(newRow)
                ' Adds the new name to the Device ID list; on Save it is the panel's name text.
                Resources.AppHost.ContentPanel.DeviceInfoPanel.o_device_name.Items.Add(device_name)
            End If
        Catch ex As Exception
            ' The log tag names modGeneral rather than frm_Main, so failures here are found in the
            ' log under that text.
            osm_general1.log("", "modGeneral:add_node_list_record:error:" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid and the Device ID list from the device XML file, trying up to five times.
    ''' Only the elements tested below are read for each device. Every other column gets Nothing
    ''' from the locals declared here, which are never assigned, or an empty string where the call
    ''' passes one literally.
    ''' </summary>
    Public Sub read_device_xml()
        Dim node_name As String
        Dim node_location As String
        Dim node_reference_id As String
        Dim node_type_string As String
        Dim node_status_value As String
        Dim node_status_text As String
        Dim node_relationship As String
        Dim node_system_subcategory As String
        Dim last_change_date As String
        Dim last_scan_date As String
        Dim previous_status_value As String
        Dim prefix_string As String
        Dim postfix_string As String
        Dim device_mfg_name As String
        Dim device_mfg_id As String
        Dim device_mfg_product_type As String
        Dim device_mfg_product_id As String
        Dim node_customer_category As String
        Dim node_allow_remote_control As String
        Dim device_image_filename As String
        Dim category_image_filename As String
        Dim node_system_category As String
        Dim device_is_hidden As String
        Dim web_url As String
        Dim access_token As String
        Dim unique_id As String
        Dim category_enabled As String
        Dim device_enabled As String
        Dim motion_sensitivity As String
        Dim instance_id As String
        Dim scan_delay As String
        Dim pre_search_value As String
        Dim post_search_value As String
        Dim number_value As String
        Dim system_type As String
        Dim record_status_data As String
        Dim record_other_data As String
        Dim command_set_parameter_5 As String
        Dim command_set_parameter_4 As String
        Dim command_set_parameter_3 As String
        Dim command_set_parameter_2 As String
        Dim command_set_parameter_1 As String
        Dim default_value As String
        Dim pending_command As String
        Dim send_alert As String
        Dim offline_flag As String
        Dim cloud_update_flag As String
        Dim index_string As String
        Dim node_active_alert As String
        Dim userid As String
        Dim placeholder3 As String
        Dim password As String
        Dim zwave_interview_status As String
        Dim retries_completed As Integer
        Dim last_retry_completed As Integer

        ' The selected name is set aside while the file loads, so that add_node_list_record adds
        ' every device instead of updating the selected device's row with the panel's values.
        Dim selected_name As String = o_device_name_selected.Text
        ' Cleared before the retry loop and restored after it, whether an attempt succeeds or all
        ' of them fail.
        o_device_name_selected.Text = ""

        ' Success leaves through Exit For, so the loop only runs again after an exception.
        For i = 1 To 5
            Try
                ' The grid and the Device ID list are cleared at each attempt, so rows added by a
                ' failed attempt are gone when the next attempt starts.
                Resources.AppHost.ContentPanel.DeviceDataSet.o_node_list.Rows.Clear()
                ' Cleared because add_node_list_record adds one list entry for each device it
                ' appends.
                o_device_name.Items.Clear()
                Dim xml As New Xml.XmlDocument
                ' The file is read from disk again on each attempt, so a later attempt sees the
                ' file as it is at that moment.
                xml.Load(APPLICATION_XML_FILE_PATH & "\" & PRINOFEN_XML_DEVICES)
                ' Finds "device" elements at any depth, in document order, and that order becomes
                ' the grid's row order.
                Dim nodes As Xml.XmlNodeList = xml.GetElementsByTagName("device")
                For Each node As Xml.XmlNode In nodes
                    ' Lets the form repaint and handle input between devices, so other event
                    ' handlers can run while the grid is only partly filled.
                    System.Windows.Forms.Application.DoEvents()
                    If Not node.NodeType = System.Xml.XmlNodeType.XmlDeclaration Then
                        ' These are declared inside the loop and set to "", so a device that lacks
                        ' an element gets an empty value rather than the previous device's value.
                        Dim device_name As String = ""
                        Dim command_class As String = ""
                        Dim node_id As String = ""
                        Dim mfg_make As String = ""
                        Dim mfg_model As String = ""
                        userid = ""
                        password = ""
                        ' Each child element is tested against every known name. If an element
                        ' name repeats, the last one read wins, because each match overwrites the
                        ' variable.
                        For j = 0 To node.ChildNodes.Count - 1
                            System.Windows.Forms.Application.DoEvents()
                            ' Each element goes back into the column save_device_xml wrote it
                            ' from: ip_address to node_id (5), logon_userid to mfg_make (47),
                            ' logon_password to mfg_model (48), server_url_path to userid (28) and
                            ' image_argument to password (29). NODE_NAME is not written.
                            If node.ChildNodes.Item(j).Name = "device_name" Then device_name = RijndaelSimple.Decrypt(node.ChildNodes.Item(j).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            ' A NODE_NAME element, when present, fills command_class, which is
                            ' column 3.
                            If node.ChildNodes.Item(j).Name = "NODE_NAME" Then command_class = RijndaelSimple.Decrypt(node.ChildNodes.Item(j).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(j).Name = "ip_address" Then node_id = RijndaelSimple.Decrypt(node.ChildNodes.Item(j).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(j).Name = "logon_userid" Then mfg_make = RijndaelSimple.Decrypt(node.ChildNodes.Item(j).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(j).Name = "logon_password" Then mfg_model = RijndaelSimple.Decrypt(node.ChildNodes.Item(j).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            ' userid and password are reset for each device, so a device without
                            ' these elements gets empty ones; the remaining outer fields are passed
                            ' as Nothing.
                            If node.ChildNodes.Item(j).Name = "server_url_path" Then userid = RijndaelSimple.Decrypt(node.ChildNodes.Item(j).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(j).Name = "image_argument" Then password = RijndaelSimple.Decrypt(node.ChildNodes.Item(j).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                        Next
                        ' Runs once per device. With the selected-name box empty no row can match,
                        ' so each call appends one row and one list entry. add_node_list_record
                        ' logs and absorbs its own errors, so a failure inside it does not cause a
                        ' retry.
                        add_node_list_record(device_name, node_name, node_location, command_class, node_reference_id, node_id, node_type_string, node_status_value, node_status_text, device_is_hidden, "", "", node_relationship, node_system_subcategory, last_change_date, last_scan_date, previous_status_value, prefix_string, postfix_string, device_mfg_name, device_mfg_id, device_mfg_product_type, device_mfg_product_id, node_customer_category, node_allow_remote_control, device_image_filename, category_image_filename, node_system_category, userid, password, zwave_interview_status, "", web_url, placeholder3, node_active_alert, index_string, cloud_update_flag, offline_flag, send_alert, pending_command, default_value, command_set_parameter_1, command_set_parameter_2, command_set_parameter_3, command_set_parameter_4, command_set_parameter_5, access_token, mfg_make, mfg_model, unique_id, category_enabled, device_enabled, motion_sensitivity, instance_id, scan_delay, pre_search_value, post_search_value, number_value, system_type, record_status_data, record_other_data)
                    End If
                Next

                ' Stops retrying once every device element has been passed on.
                Exit For
            Catch ex As Exception
                ' Logs the attempt number (1 to 5) and the full exception. The next attempt starts
                ' from an empty grid. If attempt 5 fails, the grid keeps whatever rows that
                ' attempt added before the error.
                osm_general1.log("", "frm_Main:read_device_xml:attempt=" & i & ":error:" & ex.ToString)
                ' Waits half a second before the next attempt, which is also run after the fifth
                ' failure. Five failures spend about 2.5 seconds sleeping on the calling thread.
                System.Threading.Thread.Sleep(500)
            End Try
        Next
        ' Restores the selection, so a later call made from the panel updates the chosen row
        ' again.
        o_device_name_selected.Text = selected_name
        osm_general1.log("", "frm_Main:read_device_xml:last_retry_completed=" & last_retry_completed)
        osm_general1.log("", "frm_Main:read_device_xml:retries_completed=" & retries_completed)

    End Sub

End Class
