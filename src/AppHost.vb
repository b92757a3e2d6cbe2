Namespace Global.Resources
    ''' <summary>
    ''' The program's shared parts: DeviceInfoPanel is the running frm_Main, DeviceDataSet the hidden
    ''' grids that every caller reads and writes.
    ''' </summary>
    Public Class AppHost
        Public Class ContentPanel
            Public Shared DeviceInfoPanel As QualeTor.frm_Main

            Public Class DeviceDataSet
                ' Columns of the device catalogue; its file names each row's children after them.
                Public Shared ReadOnly node_command_columns As String() = {"key", "activity", "make", "model", "description", "node_mode", "command_name", "command_line", "command_options",
                    "camera_name", "camera_type", "camera_url", "camera_provider_userid", "camera_provider_password", "camera_provider_ipaddress", "camera_provider_token",
                    "camera_default_userid", "camera_default_password", "camera_default_device_ipaddress", "camera_default_operating_system_devicename", "camera_communications",
                    "camera_device_connection", "camera_osa", "camera_operating_system", "camera_directories", "camera_device_port", "camera_image_url", "camera_make",
                    "camera_model", "camera_default_devicename", "camera_option1", "camera_option2", "camera_option3", "camera_option4", "camera_option5", "camera_option6"}

                ' One column per slot of add_node_list_record's new row.
                Public Shared o_node_list As DataGridView = NewGrid(61)
                Public Shared o_node_commands As DataGridView = NewGrid(node_command_columns.Length, node_command_columns)
                Public Shared o_device_specification As DataGridView = NewGrid(37)

                ' Each grid keeps its new-row placeholder.
                Private Shared Function NewGrid(ByVal column_count As Integer, Optional ByVal names As String() = Nothing) As DataGridView
                    Dim grid As New DataGridView
                    grid.ColumnCount = column_count
                    If names IsNot Nothing Then
                        For c = 0 To column_count - 1
                            grid.Columns(c).Name = names(c)
                        Next
                    End If
                    Return grid
                End Function
            End Class
        End Class
    End Class
End Namespace
