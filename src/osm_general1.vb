Imports System.IO
Imports System.Xml

''' <summary>
''' Reads a device catalogue XML into the shared grid DeviceDataSet.o_node_commands and answers
''' lookups on it by make, model and activity, plus an appender for the program's log file.
''' read_node_commands_xml must run before get_operand_and_commands or get_camera_info; on an empty
''' grid both return empty strings. Every file path is built from APPLICATION_XML_FILE_PATH, which
''' frm_Main's Load sets before it calls the reader.
''' </summary>
Public Class osm_general1

    ''' <summary>
    ''' Appends a time-stamped line to the log file in the program's data folder. A log that can't be
    ''' written is passed over.
    ''' </summary>
    Public Shared Sub log(ByVal log_name As String, ByVal message As String)
        Try
            ' An empty name falls back to the program's own log, so callers pass "" for the usual
            ' log.
            If log_name = "" Then log_name = "QualeTor.log"
            ' AppendAllText creates the file on first use; lines end in a bare line feed.
            File.AppendAllText(APPLICATION_XML_FILE_PATH & "\" & log_name, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & vbLf)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the device catalogue into o_node_commands: one element per row, its children named after
    ''' the grid's columns. No catalogue file leaves the grid empty.
    ''' </summary>
    Public Shared Sub read_node_commands_xml()
        ' Clearing first means a reload never doubles rows, and a missing file leaves the grid
        ' empty rather than holding stale rows.
        DeviceDataSet.o_node_commands.Rows.Clear()
        Dim catalogue_file As String = APPLICATION_XML_FILE_PATH & "\" & PRINOFEN_DEVICES_FILE
        If Not File.Exists(catalogue_file) Then Exit Sub
        Try
            Dim doc As New XmlDocument
            doc.Load(catalogue_file)
            For Each node As XmlNode In doc.DocumentElement.ChildNodes
                ' Comments and whitespace nodes between the elements are skipped.
                If node.NodeType = XmlNodeType.Element Then
                    ' Each row gets exactly one value per grid column, so rows line up with the
                    ' columns however many children an element has.
                    Dim values(DeviceDataSet.node_command_columns.Length - 1) As Object
                    For c = 0 To values.Length - 1
                        Dim child As XmlNode = node.Item(DeviceDataSet.node_command_columns(c))
                        ' A missing child gives "", so an element without a model child still adds
                        ' a row whose model cell is empty.
                        values(c) = If(child Is Nothing, "", child.InnerText)
                    Next
                    DeviceDataSet.o_node_commands.Rows.Add(values)
                End If
            Next
        Catch ex As Exception
            ' Rows read before the failure stay in the grid; only the rest of the file is lost.
            log("", "osm_general1:read_node_commands_xml:error:" & ex.Message)
        End Try
    End Sub

    ' The row of that make, model and activity; -1 when there is none.
    Private Shared Function find_node_command(ByVal make As String, ByVal model As String, ByVal activity As String) As Integer
        For r = 0 To DeviceDataSet.o_node_commands.Rows.Count - 1
            ' Rows with an empty key never match, and all four fields must be equal.
            If DeviceDataSet.o_node_commands("key", r).Value <> "" And DeviceDataSet.o_node_commands("activity", r).Value = activity And
               DeviceDataSet.o_node_commands("make", r).Value = make And DeviceDataSet.o_node_commands("model", r).Value = model Then
                ' The earliest matching row wins, so with duplicate entries the first one in the
                ' file is used.
                Return r
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' command_line is the "~"-separated list of "name|line" pairs of that make, model and activity.
    ''' </summary>
    Public Shared Sub get_operand_and_commands(ByVal make As String, ByVal model As String, ByVal activity As String, ByRef command_name As String, ByRef command_line As String, ByRef command_options As String)
        Dim r As Integer = find_node_command(make, model, activity)
        command_name = ""
        command_line = ""
        command_options = ""
        ' With no match, all three outputs stay "" rather than keeping the caller's values.
        If r > -1 Then
            command_name = DeviceDataSet.o_node_commands("command_name", r).Value
            command_line = DeviceDataSet.o_node_commands("command_line", r).Value
            command_options = DeviceDataSet.o_node_commands("command_options", r).Value
        End If
    End Sub

    ''' <summary>
    ''' Fills each output from its own column (9 onwards) of the make and model's catalogue row.
    ''' </summary>
    Public Shared Sub get_camera_info(ByVal make As String, ByVal model As String, ByRef camera_name As String, ByRef camera_type As String,
                                      ByRef camera_url As String, ByRef camera_provider_userid As String, ByRef camera_provider_password As String, ByRef camera_provider_ipaddress As String,
                                      ByRef camera_provider_token As String, ByRef camera_default_userid As String, ByRef camera_default_password As String, ByRef camera_default_device_ipaddress As String,
                                      ByRef camera_default_operating_system_devicename As String, ByRef camera_communications As String, ByRef camera_device_connection As String, ByRef camera_osa As String,
                                      ByRef camera_operating_system As String, ByRef camera_directories As String, ByRef camera_device_port As String, ByRef camera_image_url As String,
                                      ByRef camera_make As String, ByRef camera_model As String, ByRef camera_default_devicename As String, ByRef camera_option1 As String,
                                      ByRef camera_option2 As String, ByRef camera_option3 As String, ByRef camera_option4 As String, ByRef camera_option5 As String, ByRef camera_option6 As String)
        ' Camera details come only from the row whose activity is "Get Cameras List".
        Dim r As Integer = find_node_command(make, model, "Get Cameras List")
        ' 27 values, taken from grid columns 9 through 35; with a match, a grid with fewer than 36
        ' columns makes the lookup throw.
        Dim v(26) As String
        For c = 0 To 26
            ' When no row matches, every output becomes "" and the grid is not read. Otherwise
            ' value c comes from column 9 + c; for example camera_image_url is v(17), so column
            ' 26.
            v(c) = If(r > -1, DeviceDataSet.o_node_commands(9 + c, r).Value, "")
        Next
        camera_name = v(0) : camera_type = v(1) : camera_url = v(2) : camera_provider_userid = v(3) : camera_provider_password = v(4)
        camera_provider_ipaddress = v(5) : camera_provider_token = v(6) : camera_default_userid = v(7) : camera_default_password = v(8)
        camera_default_device_ipaddress = v(9) : camera_default_operating_system_devicename = v(10) : camera_communications = v(11)
        camera_device_connection = v(12) : camera_osa = v(13) : camera_operating_system = v(14) : camera_directories = v(15)
        camera_device_port = v(16) : camera_image_url = v(17) : camera_make = v(18) : camera_model = v(19) : camera_default_devicename = v(20)
        camera_option1 = v(21) : camera_option2 = v(22) : camera_option3 = v(23) : camera_option4 = v(24) : camera_option5 = v(25) : camera_option6 = v(26)
    End Sub
End Class
