''' <summary>
''' Tests saving, reloading, renaming and deleting cameras, reading the results back through
''' DeviceDataSet.o_node_list and the name list. Each test saves through the window's handlers, then
''' calls read_device_xml, sometimes on a second frm_Main, to show what reached the file.
''' SavedFields packs each row into six fields joined by "|". DeleteAfterItsYes sets the answer the
''' Ui module gives to modal dialogs and puts OK back afterwards.
''' </summary>
Public Class DeviceTests

    ' The six fields of each saved camera, as o_node_list holds them.
    Private Function SavedFields() As String()
        ' Rows.Count - 1 leaves out the last row, which holds no camera. For example, two saved
        ' cameras give a count of 3, so rows 0 and 1 are read. Columns 0, 5, 28, 29, 47 and 48
        ' give name, address, user, password, make and model, as the expected strings show.
        Return Enumerable.Range(0, DeviceDataSet.o_node_list.Rows.Count - 1).Select(Function(r) String.Join("|", {0, 5, 28, 29, 47, 48}.Select(Function(c) CStr(DeviceDataSet.o_node_list(c, r).Value)))).ToArray()
    End Function

    <Fact>
    Public Sub Two_saved_cameras_come_back_with_all_their_fields_on_a_fresh_load()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Front Door", "Acme", "Dome 200", "10.0.0.5", "admin", "secret")
                Invoke(window, "SaveDevice")
                Invoke(window, "NewDeviceClicked")
                EnterCamera(window, "Porch", "Northwind", "Cube 1", "10.0.0.6", "guest", "pw")
                Invoke(window, "SaveDevice")
                Assert.Contains("<device>", File.ReadAllText(Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_XML_DEVICES)))
                ' The password's text does not appear in the file, yet a fresh load returns it as
                ' "secret".
                Assert.DoesNotContain("secret", File.ReadAllText(Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_XML_DEVICES)))
                window.Dispose()

                ' This second window is never shown and LoadLists is not called on it, so its data
                ' comes only from read_device_xml.
                Dim fresh As New frm_Main
                fresh.read_device_xml()
                Assert.Equal({"Front Door|10.0.0.5|admin|secret|Acme|Dome 200", "Porch|10.0.0.6|guest|pw|Northwind|Cube 1"}, SavedFields())
                ' After a second read, the name list still holds each camera once.
                fresh.read_device_xml()
                Assert.Equal({"Front Door", "Porch"}, fresh.o_device_name.Items.Cast(Of String).ToArray())

                ' Selecting a name fills make, model, address, user and password from that
                ' camera's saved row.
                fresh.o_device_name.SelectedItem = "Porch"
                Assert.Equal({"Northwind", "Cube 1", "10.0.0.6", "guest", "pw"}, {fresh.o_mfg_make.Text, fresh.o_mfg_model.Text, fresh.o_ip_address.Text, fresh.o_ip_userid.Text, fresh.o_ip_password.Text})

                ' A reload while the first camera is selected keeps the cameras after it.
                fresh.o_device_name.SelectedItem = "Front Door"
                fresh.read_device_xml()
                Assert.Equal({"Front Door|10.0.0.5|admin|secret|Acme|Dome 200", "Porch|10.0.0.6|guest|pw|Northwind|Cube 1"}, SavedFields())

                ' A camera saved without user and password does not take the previous camera's.
                Dim cameras As New Xml.XmlDocument
                cameras.Load(Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_XML_DEVICES))
                ' GetElementsByTagName(element)(1) is the second such element in the whole
                ' document. It belongs to the second device only because the first device has one
                ' too.
                For Each element In {"server_url_path", "image_argument"}
                    cameras.GetElementsByTagName("device")(1).RemoveChild(cameras.GetElementsByTagName(element)(1))
                Next
                cameras.Save(Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_XML_DEVICES))
                fresh.read_device_xml()
                ' The user and password columns come back empty, so these two elements are where a
                ' camera's user and password are read from.
                Assert.Equal("Porch|10.0.0.6|||Northwind|Cube 1", SavedFields()(1))
                fresh.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub Saving_the_selected_camera_under_a_new_name_updates_its_row_in_place()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Front Door", "Acme", "Dome 200", "10.0.0.5")
                Invoke(window, "SaveDevice")
                ' After the first save, the selected-name field holds the saved name, and the next
                ' save updates that row.
                Assert.Equal("Front Door", window.o_device_name_selected.Text)
                window.o_device_name.Text = "Back Door"
                window.o_ip_address.Text = "10.0.0.9"
                Invoke(window, "SaveDevice")
                ' There is one row, not two: the rename changed the existing row's name and
                ' address.
                Assert.Equal({"Back Door|10.0.0.9|||Acme|Dome 200"}, SavedFields())
                Assert.Equal({"Back Door"}, window.o_device_name.Items.Cast(Of String).ToArray())
                window.Dispose()
            End Sub)
    End Sub

    ' Delete, answered Yes.
    Private Sub DeleteAfterItsYes(ByVal window As frm_Main)
        ' The Ui module's dialog timer reads DialogAnswer on the UI thread when the confirmation
        ' opens.
        DialogAnswer = DialogResult.Yes
        Try
            Invoke(window, "DeleteDeviceClicked")
        Finally
            ' This is reset in Finally, so a failing delete still leaves later dialogs answered
            ' with OK.
            DialogAnswer = DialogResult.OK
        End Try
    End Sub

    <Fact>
    Public Sub Delete_after_its_yes_removes_the_camera_from_the_list_and_the_file_and_clears_the_form()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Front Door", "Acme", "Dome 200", "10.0.0.5")
                Invoke(window, "SaveDevice")
                Invoke(window, "NewDeviceClicked")
                EnterCamera(window, "Porch", "Acme", "Bullet 100", "10.0.0.6")
                Invoke(window, "SaveDevice")
                ' The second camera is the one selected after its save, so it is the one deleted.
                DeleteAfterItsYes(window)
                Assert.Equal({"Do you really want to delete this device ?"}, Dialogs.ToArray())
                Assert.Equal({"Front Door|10.0.0.5|||Acme|Dome 200"}, SavedFields())
                Assert.DoesNotContain("Porch", window.o_device_name.Items.Cast(Of String))
                ' The form is cleared and the delete button turns off once nothing is selected.
                Assert.Equal("", window.o_ip_address.Text)
                Assert.False(window.b_delete_device.Enabled)
                ' Clearing the rows and reading again shows the camera is gone from the file, not
                ' just from memory.
                DeviceDataSet.o_node_list.Rows.Clear()
                window.read_device_xml()
                Assert.Equal({"Front Door|10.0.0.5|||Acme|Dome 200"}, SavedFields())

                ' Deleting the last camera empties the file too.
                window.o_device_name.SelectedItem = "Front Door"
                DeleteAfterItsYes(window)
                window.read_device_xml()
                ' After the last camera is deleted, a reread finds no camera at all.
                Assert.Empty(SavedFields())
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub Saving_without_a_name_gives_its_message_and_an_edit_marks_save_as_pending()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                ' With no name entered, the save shows one message and adds no row: the count
                ' stays at the extra row.
                Invoke(window, "SaveDevice")
                Assert.Equal({StringDecoder.DecodeString(33335)}, Dialogs.ToArray())
                Assert.Equal(1, DeviceDataSet.o_node_list.Rows.Count)
                ' The colour is reset first, so the change afterwards can only come from the edit.
                window.b_save_device.BackColor = button_background_normal
                window.o_ip_password.Text = "changed"
                Assert.Equal(button_background_updated, window.b_save_device.BackColor)
                window.Dispose()
            End Sub)
    End Sub
End Class
