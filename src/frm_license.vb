''' <summary>
''' Shows and re-checks the software license in a window centred on the screen's working area. Both
''' check_license and the save button pass the typed account id and key to
''' common_software_license.update_license_status, then read back its LICENSE_* fields. A
''' LICENSE_STATUS of -1 is treated as valid, and only then are the DeviceInfoPanel panels enabled
''' and settings written with common_prinofen.save_xml.
''' </summary>
Public Class frm_License
    Private Sub frm_license_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Integer division centres the form; for example, a working area 1040 high and a form 400
        ' high give Top = 520 - 200 = 320.
        Me.Top = (My.Computer.Screen.WorkingArea.Height \ 2) - (Me.Height \ 2)
        Me.Left = (My.Computer.Screen.WorkingArea.Width \ 2) - (Me.Width \ 2)
        check_license()
    End Sub

    Private Sub b_close_Click(sender As Object, e As EventArgs) Handles b_close.Click
        Me.Dispose()
    End Sub

    Private Sub b_save_license_key_Click(sender As Object, e As EventArgs) Handles b_save_license_key.Click
        common_software_license.update_license_status(o_account_id.Text, o_license_key.Text)
        ' The license module may hold values other than those typed, so the boxes are reset to
        ' show what it actually stored.
        If o_account_id.Text <> common_software_license.LICENSE_ACCOUNT_ID Or
           o_license_key.Text <> common_software_license.LICENSE_KEY Then
            o_account_id.Text = common_software_license.LICENSE_ACCOUNT_ID
            o_license_key.Text = common_software_license.LICENSE_KEY
        End If
        If common_software_license.LICENSE_STATUS = -1 Then
            ' This path saves only when both the id and the key are non-empty, while check_license
            ' checks only the id.
            If common_software_license.LICENSE_ACCOUNT_ID <> "" And common_software_license.LICENSE_KEY <> "" Then
                common_prinofen.save_xml()
            End If
            Dim r = MsgBox("License Has Been Validate", vbInformation, "License Valid")
        Else
            MsgBox("Invalid License", vbInformation, "License Check Failed")
        End If


        b_save_license_key.BackColor = common_prinofen.button_background_normal
    End Sub

    Public Sub check_license()
        o_account_id.Text = common_software_license.LICENSE_ACCOUNT_ID
        o_license_key.Text = common_software_license.LICENSE_KEY

        Dim l_mac_address As String = common_osl.get_my_mac_address()

        ' All four labels are hidden first so that at most one of them shows after the Select
        ' Case.
        l_key_valid.Visible = False
        l_key_invalid.Visible = False
        l_key_expired.Visible = False
        l_invalid_computer.Visible = False

        ' The panels are disabled up front so that every status except -1 leaves them disabled.
        DeviceInfoPanel.p_device_information.Enabled = False
        DeviceInfoPanel.p_device_command.Enabled = False
        DeviceInfoPanel.p_device_status.Enabled = False

        common_software_license.update_license_status(o_account_id.Text, o_license_key.Text)
        Select Case common_software_license.LICENSE_STATUS
            Case -1
                l_key_valid.Visible = True
                o_license_expiration.Text = common_software_license.LICENSE_EXPIRATION_DATE
                o_support_expiration.Text = common_software_license.LICENSE_SUPPORT_EXPIRATION_DATE

                DeviceInfoPanel.p_device_information.Enabled = True
                DeviceInfoPanel.p_device_command.Enabled = True
                DeviceInfoPanel.p_device_status.Enabled = True

                If common_software_license.LICENSE_ACCOUNT_ID <> "" Then
                    common_prinofen.save_xml()
                End If

            Case 0
                l_key_invalid.Visible = True

            Case -98
                l_invalid_computer.Visible = True

            Case -99
                l_key_expired.Visible = True
                o_license_expiration.Text = common_software_license.LICENSE_EXPIRATION_DATE
                o_support_expiration.Text = common_software_license.LICENSE_SUPPORT_EXPIRATION_DATE

            ' Any other status shows no label and leaves the panels disabled.
            Case Else
        End Select

        b_save_license_key.BackColor = common_prinofen.button_background_normal
        b_close.BackColor = common_prinofen.button_background_normal

    End Sub

    Private Sub b_transfer_license_Click(sender As Object, e As EventArgs) Handles b_transfer_license.Click

    End Sub
End Class
