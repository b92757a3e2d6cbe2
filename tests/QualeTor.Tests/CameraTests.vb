''' <summary>
''' Exercises the main window's photo and command actions on the shared UI thread through Run. Each
''' test builds a fresh window with NewWindow, fills the camera fields with EnterCamera and calls
''' private handlers by name through Invoke. Requests go to the StandIn address taken from
''' http_proxy. Status texts and messages are compared with StringDecoder results rather than
''' literals. The last test skips Run and starts the built executable as its own process, then reads
''' the log file it leaves in the test's base directory.
''' </summary>
Public Class CameraTests

    <Fact>
    Public Sub Take_shows_the_camera_photo_and_saves_it_under_its_time_stamped_name()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Porch", "Northwind", "Cube 1", StandIn, "admin", "secret")
                ' The folder is listed before the click so the new photo is the one file missing
                ' from this list. Single fails if the click saved no file or more than one.
                Dim before As String() = Directory.GetFiles(PRINOFEN_PHOTO_FOLDER)
                Invoke(window, "OnPhotoRequestClick")
                Assert.Equal(StringDecoder.DecodeString(32849), window.o_device_status.Text)
                ' A width of 320 matches the picture StandIn serves, the same width checked on the
                ' rest_bin answer below.
                Assert.Equal(320, window.o_device_camera_image.Image.Width)
                Dim saved As String = Directory.GetFiles(PRINOFEN_PHOTO_FOLDER).Except(before).Single()
                ' Only the name's prefix up to the year is compared, so the rest of the time stamp
                ' may vary.
                Assert.StartsWith(StringDecoder.DecodeString(19922) & "Porch" & StringDecoder.DecodeString(19956) & Now.Year, Path.GetFileName(saved))
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub A_camera_that_does_not_answer_shows_the_failure_and_clears_the_picture()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Porch", "Acme", "Bullet 100", StandIn)
                Invoke(window, "OnPhotoRequestClick")
                ' The first request must succeed, so the later null shows that a failure clears a
                ' picture that was already shown.
                Assert.NotNull(window.o_device_camera_image.Image)
                ' Going by the asserts that follow, sending the next request to this address makes
                ' it fail.
                window.o_ip_address.Text = "127.0.0.1:9"
                Invoke(window, "OnPhotoRequestClick")
                Assert.Equal(StringDecoder.DecodeString(32885), window.o_device_status.Text)
                Assert.Null(window.o_device_camera_image.Image)
                ' A click on the empty picture saves nothing and does not fail.
                Invoke(window, "SaveSnapshot_Click")
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub RunCommandLine_sends_a_listed_command_to_the_camera_and_takes_the_photo_for_the_default_one()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Front Door", "Acme", "Dome 200", StandIn, "admin", "secret")
                window.o_command.Text = "camera reboot"
                ' Each answer is closed, so a third command to the same camera still gets through.
                For attempt = 1 To 3
                    ' Clearing the status before each pass shows that every run sets the status
                    ' anew rather than keeping the text from the previous pass.
                    window.o_device_status.Text = ""
                    Invoke(window, "RunCommandLine")
                    Assert.Equal(StringDecoder.DecodeString(32849), window.o_device_status.Text)
                Next
                ' Running a listed command other than the photo one never loads a picture.
                Assert.Null(window.o_device_camera_image.Image)
                ' A token in the URL is sent as sign-in, and the rest of the URL keeps its scheme.
                Assert.Equal("OK token", window.get_url_content("http://" & StandIn & "/x?token=admin:secret&/cv.camera.example/cgi/token", "rest"))
                ' rest_bin keeps every byte of a binary answer.
                Dim photo As String = window.get_url_content("http://" & StandIn & "/snapshot.jpg", "rest_bin")
                ' Code page 28591 (ISO-8859-1) maps each character from 0 to 255 to one byte. The
                ' string therefore turns back into the exact bytes, and a picture that still
                ' decodes shows that no byte was lost.
                Assert.Equal(320, System.Drawing.Image.FromStream(New MemoryStream(System.Text.Encoding.GetEncoding(28591).GetBytes(photo))).Width)
                ' This command is in the model's list but gets the failure status.
                window.o_command.Text = "camera unknown"
                Invoke(window, "RunCommandLine")
                Assert.Equal(StringDecoder.DecodeString(32885), window.o_device_status.Text)
                ' The still-image command succeeds and also fills the picture box.
                window.o_command.Text = "camera still get-image"
                Invoke(window, "RunCommandLine")
                Assert.Equal(StringDecoder.DecodeString(32849), window.o_device_status.Text)
                Assert.NotNull(window.o_device_camera_image.Image)
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub Preview_writes_the_upper_cased_status_file_behind_the_licence_and_shows_its_message_before_it()
        Run(Sub()
                Dim window As frm_Main = NewWindow()
                EnterCamera(window, "Porch", "Acme", "Bullet 100", StandIn)
                ' Behind the licence, RunTestCommand shows exactly one message and writes the
                ' status file.
                Invoke(window, "RunTestCommand")
                Assert.Equal({StringDecoder.DecodeString(33108)}, Dialogs.ToArray())
                ' The file holds the success status upper-cased. Its name is two decoded pieces
                ' around the device name, also upper-cased.
                Assert.Equal(StringDecoder.DecodeString(32849).ToUpper, File.ReadAllText(Path.Combine(APPLICATION_XML_FILE_PATH, PRINOFEN_STATUS_FILE_NAME)))
                Assert.Equal((StringDecoder.DecodeString(31742) & "Porch" & StringDecoder.DecodeString(29550)).ToUpper, PRINOFEN_STATUS_FILE_NAME)
                window.Dispose()

                ' Outside the licence and with a non-empty command line, RunTestCommand shows a
                ' different single message.
                window = NewWindow(behind_licence:=False)
                window.o_command_line.Text = "x"
                Dialogs.Clear()
                Invoke(window, "RunTestCommand")
                Assert.Equal({StringDecoder.DecodeString(33034)}, Dialogs.ToArray())
                window.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub The_command_line_mode_ends_by_itself_after_the_licence_refusal()
        ' No window is needed here, so the test runs outside Run. The old log is deleted first, so
        ' Contains only sees this run's output.
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QualeTor.exe")
        Dim log_file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QualeTor.log")
        File.Delete(log_file)
        Dim start As New ProcessStartInfo("mono", """" & exe & """ -devicename:""Porch"" -command:""camera still get-image""") With {.UseShellExecute = False}
        Using program As Process = Process.Start(start)
            ' WaitForExit returns False if the process is still running after 60000 ms, which
            ' fails the assert.
            Assert.True(program.WaitForExit(60000))
        End Using
        Assert.Contains("command line: the licence is not valid, camera still get-image was not run", File.ReadAllText(log_file))
    End Sub
End Class
