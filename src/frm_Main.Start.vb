Imports System.IO
Imports System.Net
Imports Resources

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        AppHost.ContentPanel.DeviceInfoPanel = Me
    End Sub

    ''' <summary>
    ''' Sets the program's folders and files, builds the menu, reads the settings and checks the
    ''' licence; the lists load only with a valid licence. Started with -devicename: and -command:, it
    ''' runs that command without showing the window and ends.
    ''' </summary>
    Private Sub frm_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim device_name As String = ""
        Dim command_name As String = ""

        APPLICATION_XML_FILE_PATH = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)
        PRINOFEN_XML_FILE = "settings.xml"
        PRINOFEN_XML_DEVICES = "cameras.xml"
        PRINOFEN_PHOTO_FOLDER = Path.Combine(APPLICATION_XML_FILE_PATH, "photos") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(PRINOFEN_PHOTO_FOLDER)

        For Each arg As String In Environment.GetCommandLineArgs()
            If arg.ToLower.StartsWith("-devicename:") Then device_name = arg.Substring(12).Trim(""""c)
            If arg.ToLower.StartsWith("-command:") Then command_name = arg.Substring(9).Trim(""""c)
        Next
        If device_name <> "" Then
            PRINOFEN_CLI_SW = -1
        Else
            WindowState = FormWindowState.Normal
            BuildMainMenu()
        End If
        CreateSettingsFileIfMissing()
        common_prinofen.read_xml()
        If PRINOFEN_CLI_SW <> 0 Then
            RunCommandLineMode(device_name, command_name)
            End
        End If

        frm_License.check_license()
        If LICENSE_STATUS = -1 Then LoadLists()
    End Sub

    Private Sub LoadLists()
        read_device_specification_xml()
        osm_general1.read_node_commands_xml()
        LoadMakeItems()
        read_device_xml()
    End Sub

    ''' <summary>
    ''' Checks the licence as Preview does; with a valid one, selects the camera and command, runs it
    ''' and writes the status file.
    ''' </summary>
    Private Sub RunCommandLineMode(ByVal device_name As String, ByVal command_name As String)
        Call update_license_status(LICENSE_ACCOUNT_ID, LICENSE_KEY)
        If LICENSE_STATUS = True Then
            LoadLists()
            o_device_name.Text = device_name
            o_command.Text = command_name
            Call SetStatusFileName()
            Call RunCommandLine()
            Call CheckLicenseAndSaveStatus()
            log("", "command line: " & device_name & ": " & command_name & ": " & o_device_status.Text)
        Else
            log("", "command line: the licence is not valid, " & command_name & " was not run")
        End If
    End Sub

    ''' <summary>
    ''' Runs the command named in o_command on the camera shown: a command line from the camera's
    ''' list is sent to the camera with its address, user and password filled in; any other command
    ''' takes the photo.
    ''' </summary>
    Private Sub RunCommandLine()
        Dim command_url As String = GetSelectedCommand()

        If command_url = "" Then
            Call FetchCameraPhoto()
        Else
            command_url = FillCameraPlaceholders(command_url, o_ip_address.Text, o_ip_userid.Text, o_ip_password.Text)
            Dim reply As Object = get_url_content(command_url, "rest")
            If reply Is Nothing OrElse reply = "Error " Then
                o_device_status.Text = StringDecoder.DecodeString(32885)
            Else
                o_device_status.Text = StringDecoder.DecodeString(32849)
            End If
        End If
    End Sub

    Function get_image_stream(ByVal url As String) As HttpWebResponse
        Dim request As HttpWebRequest = WebRequest.Create(url)
        request.Timeout = 5000
        Return request.GetResponse()
    End Function

    ''' <summary>
    ''' Writes contents to file_name in folder; the fourth argument names the file's kind and changes
    ''' nothing here.
    ''' </summary>
    Sub save_generic_file(ByVal contents As String, ByVal file_name As String, ByVal folder As String, ByVal file_kind As String)
        File.WriteAllText(folder & "\" & file_name, contents)
    End Sub
End Class
