''' <summary>
''' Checks how the device catalogue file drives the window: the make list, each make's models, a
''' model's commands and camera URL, and the command line built for a complete camera. NewWindow
''' copies a sample catalogue unless told not to. After the file is rewritten or downloaded,
''' osm_general1.read_node_commands_xml reloads it into DeviceDataSet.o_node_commands, and the lists
''' come from that table.
''' </summary>
Public Class CatalogueTests

    <Fact>
    Public Sub Catalogue_fills_the_make_list_and_a_make_lists_its_models()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                ' Each make appears once and in this order, even though a make has several models.
                Assert.Equal({"Acme", "Northwind"}, window.o_mfg_make.Items.Cast(Of String).ToArray())
                window.o_mfg_make.SelectedItem = "Acme"
                Assert.Equal({"Bullet 100", "Dome 200"}, window.o_mfg_model.Items.Cast(Of String).ToArray())
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub A_command_mode_model_lists_its_commands_and_a_photo_mode_model_keeps_them_off()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Porch", "Acme", "Dome 200", StandIn)
                ' This model is in command mode: the command box is on and lists its three
                ' commands in order.
                Assert.True(window.o_command.Enabled)
                Assert.Equal({"camera light on", "camera reboot", "camera unknown"}, window.o_command.Items.Cast(Of String).ToArray())
                ' Changing only the model turns the command box off and the photo button on.
                window.o_mfg_model.SelectedItem = "Bullet 100"
                Assert.False(window.o_command.Enabled)
                Assert.True(window.b_get_photo.Enabled)

                ' Another model's command of the same name runs that model's line.
                Dim catalogue As String = Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_DEVICES_FILE)
                ' Adds a second model under the other make: one row with its mode and one with a
                ' command whose text matches a command of the first make. The command_line value
                ' is the command text and a URL joined by "|".
                File.WriteAllText(catalogue, File.ReadAllText(catalogue).Replace("</node_commands>", "<node_command><key>5</key><activity>Get Cameras List</activity><make>Northwind</make><model>Cube 2</model><node_mode>S33330_</node_mode></node_command>" &
                                  "<node_command><key>6</key><activity>ACTIVITY.SETUP</activity><make>Northwind</make><model>Cube 2</model><command_line>camera reboot|http://S32862_/cgi/restart</command_line></node_command></node_commands>"))
                ' The file is read again so the new rows exist before EnterCamera selects the new
                ' model.
                osm_general1.read_node_commands_xml()
                EnterCamera(window, "Porch", "Northwind", "Cube 2", StandIn)
                window.o_command.Text = "camera reboot"
                ' GetSelectedCommand returns the part after "|". Getting this model's URL shows
                ' the lookup uses make and model, not the command text alone.
                Assert.Equal("http://S32862_/cgi/restart", Invoke(window, "GetSelectedCommand"))
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub The_camera_url_of_the_model_turns_the_user_and_password_fields_on_only_when_it_asks_for_them()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Porch", "Northwind", "Cube 1", StandIn)
                ' The field shows the model's URL as the catalogue holds it, with its tokens still
                ' in place rather than the entered address. This URL has user and password
                ' arguments, so both fields are on.
                Assert.Equal("http://S32862_/snapshot.jpg?username=S32622_&password=S32635_", window.o_camera_url.Text)
                Assert.True(window.o_ip_userid.Enabled)
                Assert.True(window.o_ip_password.Enabled)
                ' The other model's URL has no user or password argument, so the user field turns
                ' off.
                EnterCamera(window, "Porch", "Acme", "Bullet 100", "127.0.0.2")
                Assert.Equal("http://S32862_/snapshot.jpg", window.o_camera_url.Text)
                Assert.False(window.o_ip_userid.Enabled)
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub A_complete_camera_shows_its_command_line_and_an_incomplete_one_clears_it()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Front Door", "Acme", "Dome 200", StandIn)
                window.o_command.Text = "camera reboot"
                ' This constant supplies the quote mark placed around each value.
                Dim q As String = input_must_be_enclosed_in_quotes
                ' The line is the executable path, then -devicename: and -command:, with each
                ' value in quotes.
                Assert.Equal(q & Application.ExecutablePath & q & " -devicename:" & q & "Front Door" & q & " -command:" & q & "camera reboot" & q, window.o_command_line.Text)
                ' An empty address alone makes the camera incomplete: the line is cleared and the
                ' copy button turns off.
                window.o_ip_address.Text = ""
                Assert.Equal("", window.o_command_line.Text)
                Assert.False(window.b_copy_command.Enabled)
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub A_catalogue_downloaded_from_the_stand_in_is_read_by_the_reload_and_no_catalogue_gives_empty_lists()
        Run(Sub()
                Dim window As frm_Main = NewWindow(catalogue:=False)
                ' With no catalogue, the table still counts one row that holds no catalogue data,
                ' and the make list is empty.
                Assert.Equal(1, DeviceDataSet.o_node_commands.Rows.Count)
                Assert.Empty(window.o_mfg_make.Items)
                ' download_file saves the catalogue from StandIn to the path the reader uses; the
                ' last two arguments are empty.
                common_osl.download_file("http://" & StandIn & "/files/device_catalogue.xml", APPLICATION_XML_FILE_PATH & "/" & PRINOFEN_DEVICES_FILE, "", "")
                osm_general1.read_node_commands_xml()
                ' Five rows means four from the downloaded file plus the extra row seen above.
                Assert.Equal(5, DeviceDataSet.o_node_commands.Rows.Count)
                ' Cells are indexed by column, then row: this is the "make" column of the fourth
                ' row.
                Assert.Equal("Northwind", DeviceDataSet.o_node_commands("make", 3).Value)
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub Download_Info_stays_behind_the_licence()
        Run(Sub()
                ' There is no catalogue at the start, so a download that ran would show up as a
                ' new file.
                Dim window As frm_Main = NewWindow(behind_licence:=False, catalogue:=False)
                Invoke(window, "OnUpdateClick")
                Assert.Equal({"License has EXPIRED." & vbLf & vbLf & "Go to menu TOOLS>TOPIC>CHECK LICENSE STATUS."}, Dialogs.ToArray())
                ' Only the message appears: no catalogue file was written.
                Assert.False(File.Exists(Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_DEVICES_FILE)))
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub The_device_specification_file_fills_one_row_of_37_values_per_element()
        Run(Sub()
                Dim window As frm_Main = NewWindow(behind_licence:=False)
                ' d shortens the decoder calls. The file name and the element names come from it
                ' and are not spelled out.
                Dim d As Func(Of Integer, String) = AddressOf StringDecoder.DecodeString
                ' Writes a specification file holding one element with three child values.
                File.WriteAllText(Path.Combine(APPLICATION_XML_FILE_PATH, d(34266)), "<list><" & d(33538) & "><" & d(34398) & ">2026-12-01</" & d(34398) & "><" & d(343) & ">Acme</" & d(343) & "><" & d(35320) & ">none</" & d(35320) & "></" & d(33538) & "></list>")
                window.read_device_specification_xml()
                ' The file is deleted straight after the read, so later tests don't find it.
                File.Delete(Path.Combine(APPLICATION_XML_FILE_PATH, d(34266)))
                ' One element gives two rows: its own and the extra row. Its three values land in
                ' columns 0, 1 and 35 of row 0, because the indexer takes the column first.
                Assert.Equal(2, DeviceDataSet.o_device_specification.Rows.Count)
                Assert.Equal({"2026-12-01", "Acme", "none"}, {DeviceDataSet.o_device_specification(0, 0).Value, DeviceDataSet.o_device_specification(1, 0).Value, DeviceDataSet.o_device_specification(35, 0).Value})
                window.Dispose()
            End Sub)
    End Sub
End Class
