''' <summary>
''' Checks the Help menu, the licence dialog, the settings round trip through save_xml and read_xml,
''' and the copy-command handler, all with the window outside the licence. The Ui module answers and
''' records each modal dialog, so Dialogs lists what opened, in order.
''' </summary>
Public Class MenuTests

    <Fact>
    Public Sub Each_help_item_runs_the_handler_that_its_caption_names()
        Run(Sub()
                Dim window As frm_Main = NewWindow(behind_licence:=False)
                ' Help is the second top menu. Keys are the captions as written, including the &
                ' accelerator marks.
                Dim help_items As Dictionary(Of String, MenuItem) = window.Menu.MenuItems(1).MenuItems.Cast(Of MenuItem).ToDictionary(Function(m) m.Text)
                ' The web pages and the video shortcut open through the shell, with no dialog.
                For Each caption In {"&Support", "&License Codes", "&Sass Video"}
                    ' These three items open through the shell, so no dialog is recorded.
                    help_items(caption).PerformClick()
                Next
                Assert.Empty(Dialogs)
                help_items("Check License Status").PerformClick()
                help_items("&Purchase License").PerformClick()
                ' Forms have no msgbox_text field, so their class names are recorded, in click
                ' order.
                Assert.Equal({"frm_License", "AboutForm"}, Dialogs.ToArray())
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub The_licence_dialog_shows_the_refusal_and_an_invalid_key_is_refused()
        Run(Sub()
                Dim window As frm_Main = NewWindow(behind_licence:=False)
                Dim dialog As New frm_License
                dialog.Show()
                Assert.True(dialog.l_key_expired.Visible)
                Assert.False(dialog.l_key_valid.Visible)
                ' Outside the licence, the dialog shows yesterday as the expiration date.
                Assert.Equal(Today.AddDays(-1).ToString("yyyy-MM-dd"), dialog.o_license_expiration.Text)
                Assert.False(window.p_device_information.Enabled)
                dialog.o_account_id.Text = "ACCOUNT1"
                dialog.o_license_key.Text = "KEY1"
                ' Saving this account and key gives one message, leaves the status off -1 (the
                ' value NewWindow sets behind the licence) and clears the account field.
                Invoke(dialog, "b_save_license_key_Click")
                Assert.Equal({"Invalid License"}, Dialogs.ToArray())
                Assert.NotEqual(-1, LICENSE_STATUS)
                Assert.Equal("", dialog.o_account_id.Text)
                dialog.Dispose()
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub What_save_xml_writes_read_xml_reads_back()
        Run(Sub()
                Dim window As frm_Main = NewWindow(behind_licence:=False)
                ' Every licence value and the UUID field are set to known text before save_xml
                ' writes them.
                LICENSE_ACCOUNT_ID = "ACCOUNT1" : LICENSE_KEY = "KEY1" : LICENSE_EXPIRATION_DATE = "2030-01-31"
                LICENSE_SUPPORT_EXPIRATION_DATE = "2029-06-30" : LICENSE_CURRENT_VERSION = "1.2.3" : LICENSE_MAC_ADDRESS = "0011AABBCCDD"
                window.o_uuid.Text = "UUID-7"
                save_xml()
                ' The globals are cleared so that whatever read_xml returns must come from the
                ' file.
                LICENSE_ACCOUNT_ID = "" : LICENSE_KEY = "" : LICENSE_EXPIRATION_DATE = "" : LICENSE_SUPPORT_EXPIRATION_DATE = ""
                LICENSE_CURRENT_VERSION = "" : LICENSE_MAC_ADDRESS = "" : PRINOFEN_UUID = ""
                read_xml()
                Assert.Equal({"ACCOUNT1", "KEY1", "2030-01-31", "2029-06-30", "1.2.3", "0011AABBCCDD", "UUID-7"},
                             {LICENSE_ACCOUNT_ID, LICENSE_KEY, LICENSE_EXPIRATION_DATE, LICENSE_SUPPORT_EXPIRATION_DATE, LICENSE_CURRENT_VERSION, LICENSE_MAC_ADDRESS, PRINOFEN_UUID})
                ' The account id is read back, yet its text does not appear in the settings file.
                Assert.DoesNotContain("ACCOUNT1", File.ReadAllText(Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_XML_FILE)))
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub Generate_Command_gives_its_message_for_an_empty_line_and_the_expired_one_when_refused()
        Run(Sub()
                Dim window As frm_Main = NewWindow(behind_licence:=False)
                ' An empty command line gives the "nothing to copy" message. A non-empty one gets
                ' past that check and reaches the licence refusal.
                Invoke(window, "OnCopyCommandClick")
                Assert.Equal({"No information exist to be copied to the clipboard."}, Dialogs.ToArray())
                Dialogs.Clear()
                window.o_command_line.Text = "qualetor -devicename:""Porch"""
                Invoke(window, "OnCopyCommandClick")
                Assert.Equal({"License has EXPIRED." & vbLf & vbLf & "Go to menu TOOLS>TOPIC>CHECK LICENSE STATUS."}, Dialogs.ToArray())
                window.Dispose()
            End Sub)
    End Sub
End Class
