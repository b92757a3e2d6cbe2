''' <summary>
''' Checks how the main window starts outside the licence: both menus with their captions in order,
''' a normal window state, a licence status other than -1, the three device panels off, and a
''' settings file on disk.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_builds_both_menus_and_the_refusal_keeps_the_device_panels_disabled()
        Run(Sub()
                Dim window As frm_Main = NewWindow(behind_licence:=False)
                Dim file_menu As MenuItem = window.Menu.MenuItems(0)
                Dim help_menu As MenuItem = window.Menu.MenuItems(1)
                Assert.Equal("&File", file_menu.Text)
                Assert.Equal({"E&xit"}, file_menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text).ToArray())
                ' The Help captions are compared in menu order, accelerator marks included.
                Assert.Equal({"&Sass Video", "&Support", "&License Codes", "Check License Status", "&Purchase License"}, help_menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text).ToArray())
                Assert.Equal(FormWindowState.Normal, window.WindowState)
                Assert.NotEqual(-1, LICENSE_STATUS)
                Assert.False(window.p_device_information.Enabled)
                Assert.False(window.p_device_command.Enabled)
                Assert.False(window.p_device_status.Enabled)
                ' The settings file exists once the window has started.
                Assert.True(File.Exists(Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_XML_FILE)))
                window.Dispose()
            End Sub)
    End Sub
End Class
