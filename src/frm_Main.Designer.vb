Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Main))
        Me.b_test_command = New System.Windows.Forms.Button()
        Me.o_mfg_model = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.device_list = New System.Windows.Forms.ListBox()
        Me.o_access_token = New System.Windows.Forms.TextBox()
        Me.o_device_name_hold = New System.Windows.Forms.TextBox()
        Me.o_device_identification = New System.Windows.Forms.TextBox()
        Me.o_device_mac_address = New System.Windows.Forms.TextBox()
        Me.o_device_type = New System.Windows.Forms.TextBox()
        Me.l_device_manufacturer = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.o_command = New System.Windows.Forms.ComboBox()
        Me.o_command_list = New System.Windows.Forms.ListBox()
        Me.b_save_device = New System.Windows.Forms.Button()
        Me.b_download_device_commands = New System.Windows.Forms.Button()
        Me.o_uuid = New System.Windows.Forms.TextBox()
        Me.o_license_key = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.o_device_status = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.o_command_line = New System.Windows.Forms.TextBox()
        Me.b_copy_command = New System.Windows.Forms.Button()
        Me.p_device_information = New System.Windows.Forms.Panel()
        Me.o_camera_url = New System.Windows.Forms.TextBox()
        Me.wcr_id = New System.Windows.Forms.TextBox()
        Me.o_ip_password = New System.Windows.Forms.TextBox()
        Me.l_ip_password = New System.Windows.Forms.Label()
        Me.o_ip_address = New System.Windows.Forms.TextBox()
        Me.o_ip_userid = New System.Windows.Forms.TextBox()
        Me.l_ip_userid = New System.Windows.Forms.Label()
        Me.l_ip_address = New System.Windows.Forms.Label()
        Me.o_mfg_make = New System.Windows.Forms.ComboBox()
        Me.o_mfg_model_selected = New System.Windows.Forms.TextBox()
        Me.b_clear = New System.Windows.Forms.Button()
        Me.b_delete_device = New System.Windows.Forms.Button()
        Me.o_device_name_selected = New System.Windows.Forms.TextBox()
        Me.o_device_name = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.p_device_command = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.p_device_status = New System.Windows.Forms.Panel()
        Me.o_device_camera_image = New System.Windows.Forms.PictureBox()
        Me.b_get_photo = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.l_key_invalid = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.l_invalid_computer = New System.Windows.Forms.Label()
        Me.l_key_expired = New System.Windows.Forms.Label()
        Me.l_key_valid = New System.Windows.Forms.Label()
        Me.o_account_id = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.o_exe = New System.Windows.Forms.TextBox()
        Me.my_mac_address = New System.Windows.Forms.TextBox()
        Me.p_device_information.SuspendLayout()
        Me.p_device_command.SuspendLayout()
        Me.p_device_status.SuspendLayout()
        CType(Me.o_device_camera_image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'b_test_command
        '
        Me.b_test_command.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_test_command.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_test_command.ForeColor = System.Drawing.Color.White
        Me.b_test_command.Location = New System.Drawing.Point(1011, 115)
        Me.b_test_command.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.b_test_command.Name = "b_test_command"
        Me.b_test_command.Size = New System.Drawing.Size(222, 94)
        Me.b_test_command.TabIndex = 113
        Me.b_test_command.Text = "Preview"
        Me.b_test_command.UseVisualStyleBackColor = False
        '
        'o_mfg_model
        '
        Me.o_mfg_model.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_mfg_model.FormattingEnabled = True
        Me.o_mfg_model.ItemHeight = 20
        Me.o_mfg_model.Location = New System.Drawing.Point(284, 140)
        Me.o_mfg_model.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_mfg_model.Name = "o_mfg_model"
        Me.o_mfg_model.Size = New System.Drawing.Size(486, 28)
        Me.o_mfg_model.Sorted = True
        Me.o_mfg_model.TabIndex = 103
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(24, 140)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(254, 28)
        Me.Label1.TabIndex = 2173
        Me.Label1.Text = "Device Model:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'device_list
        '
        Me.device_list.FormattingEnabled = True
        Me.device_list.ItemHeight = 20
        Me.device_list.Location = New System.Drawing.Point(1533, 255)
        Me.device_list.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.device_list.Name = "device_list"
        Me.device_list.Size = New System.Drawing.Size(178, 144)
        Me.device_list.TabIndex = 2175
        '
        'o_access_token
        '
        Me.o_access_token.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_access_token.Location = New System.Drawing.Point(1722, 188)
        Me.o_access_token.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_access_token.MaxLength = 100
        Me.o_access_token.Name = "o_access_token"
        Me.o_access_token.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_access_token.Size = New System.Drawing.Size(248, 26)
        Me.o_access_token.TabIndex = 2176
        '
        'o_device_name_hold
        '
        Me.o_device_name_hold.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_device_name_hold.Location = New System.Drawing.Point(1722, 138)
        Me.o_device_name_hold.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_device_name_hold.MaxLength = 100
        Me.o_device_name_hold.Name = "o_device_name_hold"
        Me.o_device_name_hold.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_device_name_hold.Size = New System.Drawing.Size(248, 26)
        Me.o_device_name_hold.TabIndex = 2177
        '
        'o_device_identification
        '
        Me.o_device_identification.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_device_identification.Location = New System.Drawing.Point(1722, 89)
        Me.o_device_identification.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_device_identification.MaxLength = 100
        Me.o_device_identification.Name = "o_device_identification"
        Me.o_device_identification.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_device_identification.Size = New System.Drawing.Size(248, 26)
        Me.o_device_identification.TabIndex = 2178
        '
        'o_device_mac_address
        '
        Me.o_device_mac_address.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_device_mac_address.Location = New System.Drawing.Point(1722, 40)
        Me.o_device_mac_address.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_device_mac_address.MaxLength = 100
        Me.o_device_mac_address.Name = "o_device_mac_address"
        Me.o_device_mac_address.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_device_mac_address.Size = New System.Drawing.Size(248, 26)
        Me.o_device_mac_address.TabIndex = 2179
        '
        'o_device_type
        '
        Me.o_device_type.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_device_type.Location = New System.Drawing.Point(1454, 185)
        Me.o_device_type.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_device_type.MaxLength = 100
        Me.o_device_type.Name = "o_device_type"
        Me.o_device_type.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_device_type.Size = New System.Drawing.Size(248, 26)
        Me.o_device_type.TabIndex = 2180
        '
        'l_device_manufacturer
        '
        Me.l_device_manufacturer.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_device_manufacturer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_device_manufacturer.Location = New System.Drawing.Point(24, 89)
        Me.l_device_manufacturer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.l_device_manufacturer.Name = "l_device_manufacturer"
        Me.l_device_manufacturer.Size = New System.Drawing.Size(254, 28)
        Me.l_device_manufacturer.TabIndex = 2181
        Me.l_device_manufacturer.Text = "Device Make:"
        Me.l_device_manufacturer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(24, 342)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 28)
        Me.Label2.TabIndex = 2183
        Me.Label2.Text = "Command Line Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'o_command
        '
        Me.o_command.Enabled = False
        Me.o_command.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_command.FormattingEnabled = True
        Me.o_command.ItemHeight = 20
        Me.o_command.Location = New System.Drawing.Point(284, 342)
        Me.o_command.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_command.MaxLength = 25
        Me.o_command.Name = "o_command"
        Me.o_command.Size = New System.Drawing.Size(397, 28)
        Me.o_command.Sorted = True
        Me.o_command.TabIndex = 106
        Me.o_command.Text = "camera still get-image"
        '
        'o_command_list
        '
        Me.o_command_list.FormattingEnabled = True
        Me.o_command_list.ItemHeight = 20
        Me.o_command_list.Location = New System.Drawing.Point(1722, 255)
        Me.o_command_list.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_command_list.Name = "o_command_list"
        Me.o_command_list.Size = New System.Drawing.Size(178, 144)
        Me.o_command_list.TabIndex = 2185
        '
        'b_save_device
        '
        Me.b_save_device.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_save_device.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_save_device.ForeColor = System.Drawing.Color.White
        Me.b_save_device.Location = New System.Drawing.Point(1011, 12)
        Me.b_save_device.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.b_save_device.Name = "b_save_device"
        Me.b_save_device.Size = New System.Drawing.Size(222, 89)
        Me.b_save_device.TabIndex = 107
        Me.b_save_device.Text = "Save" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Config"
        Me.b_save_device.UseVisualStyleBackColor = False
        '
        'b_download_device_commands
        '
        Me.b_download_device_commands.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_download_device_commands.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_download_device_commands.ForeColor = System.Drawing.Color.White
        Me.b_download_device_commands.Location = New System.Drawing.Point(1011, 309)
        Me.b_download_device_commands.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.b_download_device_commands.Name = "b_download_device_commands"
        Me.b_download_device_commands.Size = New System.Drawing.Size(222, 89)
        Me.b_download_device_commands.TabIndex = 109
        Me.b_download_device_commands.Text = "Download Info"
        Me.b_download_device_commands.UseVisualStyleBackColor = False
        '
        'o_uuid
        '
        Me.o_uuid.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_uuid.Location = New System.Drawing.Point(1454, 135)
        Me.o_uuid.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_uuid.MaxLength = 100
        Me.o_uuid.Name = "o_uuid"
        Me.o_uuid.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_uuid.Size = New System.Drawing.Size(248, 26)
        Me.o_uuid.TabIndex = 2188
        '
        'o_license_key
        '
        Me.o_license_key.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_license_key.Location = New System.Drawing.Point(267, 92)
        Me.o_license_key.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_license_key.MaxLength = 15
        Me.o_license_key.Name = "o_license_key"
        Me.o_license_key.Size = New System.Drawing.Size(229, 26)
        Me.o_license_key.TabIndex = 2189
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(8, 86)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(254, 46)
        Me.Label3.TabIndex = 2190
        Me.Label3.Text = "License Key:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(24, 128)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(254, 28)
        Me.Label4.TabIndex = 2192
        Me.Label4.Text = "Camera Status:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'o_device_status
        '
        Me.o_device_status.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_device_status.Location = New System.Drawing.Point(284, 121)
        Me.o_device_status.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_device_status.MaxLength = 15
        Me.o_device_status.Name = "o_device_status"
        Me.o_device_status.ReadOnly = True
        Me.o_device_status.Size = New System.Drawing.Size(163, 26)
        Me.o_device_status.TabIndex = 114
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Location = New System.Drawing.Point(24, 91)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(254, 48)
        Me.Label5.TabIndex = 2194
        Me.Label5.Text = "Command Line:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'o_command_line
        '
        Me.o_command_line.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_command_line.Location = New System.Drawing.Point(284, 98)
        Me.o_command_line.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_command_line.MaxLength = 15
        Me.o_command_line.Name = "o_command_line"
        Me.o_command_line.Size = New System.Drawing.Size(697, 26)
        Me.o_command_line.TabIndex = 111
        '
        'b_copy_command
        '
        Me.b_copy_command.BackColor = System.Drawing.Color.LightGreen
        Me.b_copy_command.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_copy_command.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_copy_command.ForeColor = System.Drawing.Color.White
        Me.b_copy_command.Location = New System.Drawing.Point(1011, 12)
        Me.b_copy_command.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.b_copy_command.Name = "b_copy_command"
        Me.b_copy_command.Size = New System.Drawing.Size(222, 94)
        Me.b_copy_command.TabIndex = 112
        Me.b_copy_command.Text = "Generate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Command"
        Me.b_copy_command.UseVisualStyleBackColor = False
        '
        'p_device_information
        '
        Me.p_device_information.BackColor = System.Drawing.Color.LightGreen
        Me.p_device_information.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_device_information.Controls.Add(Me.o_camera_url)
        Me.p_device_information.Controls.Add(Me.wcr_id)
        Me.p_device_information.Controls.Add(Me.o_ip_password)
        Me.p_device_information.Controls.Add(Me.l_ip_password)
        Me.p_device_information.Controls.Add(Me.o_ip_address)
        Me.p_device_information.Controls.Add(Me.o_ip_userid)
        Me.p_device_information.Controls.Add(Me.l_ip_userid)
        Me.p_device_information.Controls.Add(Me.l_ip_address)
        Me.p_device_information.Controls.Add(Me.o_mfg_make)
        Me.p_device_information.Controls.Add(Me.o_mfg_model_selected)
        Me.p_device_information.Controls.Add(Me.b_clear)
        Me.p_device_information.Controls.Add(Me.b_delete_device)
        Me.p_device_information.Controls.Add(Me.o_device_name_selected)
        Me.p_device_information.Controls.Add(Me.o_device_name)
        Me.p_device_information.Controls.Add(Me.Label12)
        Me.p_device_information.Controls.Add(Me.Label7)
        Me.p_device_information.Controls.Add(Me.o_mfg_model)
        Me.p_device_information.Controls.Add(Me.b_save_device)
        Me.p_device_information.Controls.Add(Me.Label1)
        Me.p_device_information.Controls.Add(Me.l_device_manufacturer)
        Me.p_device_information.Controls.Add(Me.b_download_device_commands)
        Me.p_device_information.Controls.Add(Me.o_command)
        Me.p_device_information.Controls.Add(Me.Label2)
        Me.p_device_information.Location = New System.Drawing.Point(18, 18)
        Me.p_device_information.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.p_device_information.Name = "p_device_information"
        Me.p_device_information.Size = New System.Drawing.Size(1247, 407)
        Me.p_device_information.TabIndex = 2197
        '
        'o_camera_url
        '
        Me.o_camera_url.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.o_camera_url.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_camera_url.Location = New System.Drawing.Point(780, 245)
        Me.o_camera_url.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_camera_url.MaxLength = 100
        Me.o_camera_url.Multiline = True
        Me.o_camera_url.Name = "o_camera_url"
        Me.o_camera_url.Size = New System.Drawing.Size(176, 42)
        Me.o_camera_url.TabIndex = 2213
        Me.o_camera_url.Visible = False
        '
        'wcr_id
        '
        Me.wcr_id.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.wcr_id.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wcr_id.Location = New System.Drawing.Point(780, 192)
        Me.wcr_id.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.wcr_id.MaxLength = 100
        Me.wcr_id.Multiline = True
        Me.wcr_id.Name = "wcr_id"
        Me.wcr_id.Size = New System.Drawing.Size(176, 42)
        Me.wcr_id.TabIndex = 2212
        Me.wcr_id.Visible = False
        '
        'o_ip_password
        '
        Me.o_ip_password.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_ip_password.Location = New System.Drawing.Point(284, 292)
        Me.o_ip_password.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_ip_password.MaxLength = 100
        Me.o_ip_password.Name = "o_ip_password"
        Me.o_ip_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_ip_password.Size = New System.Drawing.Size(248, 26)
        Me.o_ip_password.TabIndex = 2211
        '
        'l_ip_password
        '
        Me.l_ip_password.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_ip_password.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_ip_password.Location = New System.Drawing.Point(24, 292)
        Me.l_ip_password.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.l_ip_password.Name = "l_ip_password"
        Me.l_ip_password.Size = New System.Drawing.Size(254, 28)
        Me.l_ip_password.TabIndex = 2208
        Me.l_ip_password.Text = "Password:"
        Me.l_ip_password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'o_ip_address
        '
        Me.o_ip_address.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_ip_address.Location = New System.Drawing.Point(284, 191)
        Me.o_ip_address.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_ip_address.MaxLength = 100
        Me.o_ip_address.Name = "o_ip_address"
        Me.o_ip_address.Size = New System.Drawing.Size(248, 26)
        Me.o_ip_address.TabIndex = 2209
        '
        'o_ip_userid
        '
        Me.o_ip_userid.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_ip_userid.Location = New System.Drawing.Point(284, 242)
        Me.o_ip_userid.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_ip_userid.MaxLength = 100
        Me.o_ip_userid.Name = "o_ip_userid"
        Me.o_ip_userid.Size = New System.Drawing.Size(248, 26)
        Me.o_ip_userid.TabIndex = 2210
        '
        'l_ip_userid
        '
        Me.l_ip_userid.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_ip_userid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_ip_userid.Location = New System.Drawing.Point(24, 242)
        Me.l_ip_userid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.l_ip_userid.Name = "l_ip_userid"
        Me.l_ip_userid.Size = New System.Drawing.Size(254, 28)
        Me.l_ip_userid.TabIndex = 2207
        Me.l_ip_userid.Text = "User ID:"
        Me.l_ip_userid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'l_ip_address
        '
        Me.l_ip_address.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_ip_address.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_ip_address.Location = New System.Drawing.Point(24, 191)
        Me.l_ip_address.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.l_ip_address.Name = "l_ip_address"
        Me.l_ip_address.Size = New System.Drawing.Size(254, 28)
        Me.l_ip_address.TabIndex = 2206
        Me.l_ip_address.Text = "IP Address:"
        Me.l_ip_address.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'o_mfg_make
        '
        Me.o_mfg_make.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_mfg_make.FormattingEnabled = True
        Me.o_mfg_make.ItemHeight = 20
        Me.o_mfg_make.Location = New System.Drawing.Point(284, 88)
        Me.o_mfg_make.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_mfg_make.Name = "o_mfg_make"
        Me.o_mfg_make.Size = New System.Drawing.Size(486, 28)
        Me.o_mfg_make.Sorted = True
        Me.o_mfg_make.TabIndex = 2205
        '
        'o_mfg_model_selected
        '
        Me.o_mfg_model_selected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.o_mfg_model_selected.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_mfg_model_selected.Location = New System.Drawing.Point(780, 140)
        Me.o_mfg_model_selected.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_mfg_model_selected.MaxLength = 100
        Me.o_mfg_model_selected.Multiline = True
        Me.o_mfg_model_selected.Name = "o_mfg_model_selected"
        Me.o_mfg_model_selected.Size = New System.Drawing.Size(176, 42)
        Me.o_mfg_model_selected.TabIndex = 2204
        Me.o_mfg_model_selected.Visible = False
        '
        'b_clear
        '
        Me.b_clear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_clear.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_clear.ForeColor = System.Drawing.Color.White
        Me.b_clear.Location = New System.Drawing.Point(1011, 111)
        Me.b_clear.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.b_clear.Name = "b_clear"
        Me.b_clear.Size = New System.Drawing.Size(222, 89)
        Me.b_clear.TabIndex = 110
        Me.b_clear.Text = "Clear" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Screen"
        Me.b_clear.UseVisualStyleBackColor = False
        '
        'b_delete_device
        '
        Me.b_delete_device.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_delete_device.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_delete_device.ForeColor = System.Drawing.Color.White
        Me.b_delete_device.Location = New System.Drawing.Point(1011, 212)
        Me.b_delete_device.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.b_delete_device.Name = "b_delete_device"
        Me.b_delete_device.Size = New System.Drawing.Size(222, 89)
        Me.b_delete_device.TabIndex = 108
        Me.b_delete_device.Text = "Delete" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Camera"
        Me.b_delete_device.UseVisualStyleBackColor = False
        '
        'o_device_name_selected
        '
        Me.o_device_name_selected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.o_device_name_selected.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_device_name_selected.Location = New System.Drawing.Point(780, 38)
        Me.o_device_name_selected.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_device_name_selected.MaxLength = 100
        Me.o_device_name_selected.Multiline = True
        Me.o_device_name_selected.Name = "o_device_name_selected"
        Me.o_device_name_selected.Size = New System.Drawing.Size(176, 42)
        Me.o_device_name_selected.TabIndex = 2201
        Me.o_device_name_selected.Visible = False
        '
        'o_device_name
        '
        Me.o_device_name.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_device_name.FormattingEnabled = True
        Me.o_device_name.ItemHeight = 20
        Me.o_device_name.Location = New System.Drawing.Point(284, 37)
        Me.o_device_name.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_device_name.Name = "o_device_name"
        Me.o_device_name.Size = New System.Drawing.Size(486, 28)
        Me.o_device_name.Sorted = True
        Me.o_device_name.TabIndex = 100
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Location = New System.Drawing.Point(24, 37)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(254, 28)
        Me.Label12.TabIndex = 2199
        Me.Label12.Text = "Device ID:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Location = New System.Drawing.Point(0, 2)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(254, 28)
        Me.Label7.TabIndex = 2192
        Me.Label7.Text = "Device Config"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'p_device_command
        '
        Me.p_device_command.BackColor = System.Drawing.Color.LightGreen
        Me.p_device_command.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_device_command.Controls.Add(Me.Label8)
        Me.p_device_command.Controls.Add(Me.o_command_line)
        Me.p_device_command.Controls.Add(Me.b_test_command)
        Me.p_device_command.Controls.Add(Me.Label5)
        Me.p_device_command.Controls.Add(Me.b_copy_command)
        Me.p_device_command.Location = New System.Drawing.Point(18, 435)
        Me.p_device_command.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.p_device_command.Name = "p_device_command"
        Me.p_device_command.Size = New System.Drawing.Size(1247, 228)
        Me.p_device_command.TabIndex = 2198
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Location = New System.Drawing.Point(0, 2)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(254, 28)
        Me.Label8.TabIndex = 2193
        Me.Label8.Text = "Test Device Config"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'p_device_status
        '
        Me.p_device_status.BackColor = System.Drawing.Color.LightGreen
        Me.p_device_status.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p_device_status.Controls.Add(Me.o_device_camera_image)
        Me.p_device_status.Controls.Add(Me.b_get_photo)
        Me.p_device_status.Controls.Add(Me.Label9)
        Me.p_device_status.Controls.Add(Me.o_device_status)
        Me.p_device_status.Controls.Add(Me.Label4)
        Me.p_device_status.Location = New System.Drawing.Point(18, 675)
        Me.p_device_status.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.p_device_status.Name = "p_device_status"
        Me.p_device_status.Size = New System.Drawing.Size(1247, 288)
        Me.p_device_status.TabIndex = 2199
        '
        'o_device_camera_image
        '
        Me.o_device_camera_image.BackColor = System.Drawing.Color.White
        Me.o_device_camera_image.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.o_device_camera_image.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.o_device_camera_image.Cursor = System.Windows.Forms.Cursors.Hand
        Me.o_device_camera_image.Location = New System.Drawing.Point(512, 38)
        Me.o_device_camera_image.Name = "o_device_camera_image"
        Me.o_device_camera_image.Size = New System.Drawing.Size(221, 227)
        Me.o_device_camera_image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.o_device_camera_image.TabIndex = 2197
        Me.o_device_camera_image.TabStop = False
        '
        'b_get_photo
        '
        Me.b_get_photo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_get_photo.Enabled = False
        Me.b_get_photo.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_get_photo.ForeColor = System.Drawing.Color.White
        Me.b_get_photo.Location = New System.Drawing.Point(1011, 25)
        Me.b_get_photo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.b_get_photo.Name = "b_get_photo"
        Me.b_get_photo.Size = New System.Drawing.Size(222, 68)
        Me.b_get_photo.TabIndex = 115
        Me.b_get_photo.Text = "Take"
        Me.b_get_photo.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(0, 2)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(254, 28)
        Me.Label9.TabIndex = 2196
        Me.Label9.Text = "Camera Status:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'l_key_invalid
        '
        Me.l_key_invalid.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_key_invalid.ForeColor = System.Drawing.Color.Red
        Me.l_key_invalid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_invalid.Location = New System.Drawing.Point(45, 158)
        Me.l_key_invalid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.l_key_invalid.Name = "l_key_invalid"
        Me.l_key_invalid.Size = New System.Drawing.Size(338, 46)
        Me.l_key_invalid.TabIndex = 2192
        Me.l_key_invalid.Text = "License Number: Invalid"
        Me.l_key_invalid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_invalid.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.l_invalid_computer)
        Me.Panel5.Controls.Add(Me.l_key_expired)
        Me.Panel5.Controls.Add(Me.l_key_valid)
        Me.Panel5.Controls.Add(Me.o_account_id)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.l_key_invalid)
        Me.Panel5.Controls.Add(Me.o_license_key)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Location = New System.Drawing.Point(1438, 460)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(512, 239)
        Me.Panel5.TabIndex = 2197
        '
        'l_invalid_computer
        '
        Me.l_invalid_computer.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_invalid_computer.ForeColor = System.Drawing.Color.Red
        Me.l_invalid_computer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_invalid_computer.Location = New System.Drawing.Point(45, 158)
        Me.l_invalid_computer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.l_invalid_computer.Name = "l_invalid_computer"
        Me.l_invalid_computer.Size = New System.Drawing.Size(453, 46)
        Me.l_invalid_computer.TabIndex = 2198
        Me.l_invalid_computer.Text = "License/Computer Number: Invalid"
        Me.l_invalid_computer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'l_key_expired
        '
        Me.l_key_expired.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_key_expired.ForeColor = System.Drawing.Color.Red
        Me.l_key_expired.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_expired.Location = New System.Drawing.Point(45, 158)
        Me.l_key_expired.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.l_key_expired.Name = "l_key_expired"
        Me.l_key_expired.Size = New System.Drawing.Size(380, 46)
        Me.l_key_expired.TabIndex = 2196
        Me.l_key_expired.Text = "License Number: Expired"
        Me.l_key_expired.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_expired.Visible = False
        '
        'l_key_valid
        '
        Me.l_key_valid.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_key_valid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_valid.Location = New System.Drawing.Point(45, 158)
        Me.l_key_valid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.l_key_valid.Name = "l_key_valid"
        Me.l_key_valid.Size = New System.Drawing.Size(297, 46)
        Me.l_key_valid.TabIndex = 2195
        Me.l_key_valid.Text = "License Number: Valid"
        Me.l_key_valid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_valid.Visible = False
        '
        'o_account_id
        '
        Me.o_account_id.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_account_id.Location = New System.Drawing.Point(267, 40)
        Me.o_account_id.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_account_id.MaxLength = 15
        Me.o_account_id.Name = "o_account_id"
        Me.o_account_id.Size = New System.Drawing.Size(229, 26)
        Me.o_account_id.TabIndex = 2193
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Location = New System.Drawing.Point(8, 34)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(254, 46)
        Me.Label11.TabIndex = 2194
        Me.Label11.Text = "Account Number:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label10.Location = New System.Drawing.Point(-2, 2)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(254, 28)
        Me.Label10.TabIndex = 2191
        Me.Label10.Text = "License Control"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'o_exe
        '
        Me.o_exe.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_exe.Location = New System.Drawing.Point(1454, 89)
        Me.o_exe.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.o_exe.MaxLength = 100
        Me.o_exe.Name = "o_exe"
        Me.o_exe.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_exe.Size = New System.Drawing.Size(248, 26)
        Me.o_exe.TabIndex = 2200
        '
        'my_mac_address
        '
        Me.my_mac_address.Font = New System.Drawing.Font(Global.QualeTor.My.Resources.Lang_English.lit_tahoma, 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.my_mac_address.Location = New System.Drawing.Point(1454, 40)
        Me.my_mac_address.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.my_mac_address.MaxLength = 100
        Me.my_mac_address.Name = "my_mac_address"
        Me.my_mac_address.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.my_mac_address.Size = New System.Drawing.Size(248, 26)
        Me.my_mac_address.TabIndex = 2201
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1286, 1011)
        Me.Controls.Add(Me.my_mac_address)
        Me.Controls.Add(Me.o_exe)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.p_device_status)
        Me.Controls.Add(Me.p_device_command)
        Me.Controls.Add(Me.p_device_information)
        Me.Controls.Add(Me.o_uuid)
        Me.Controls.Add(Me.o_command_list)
        Me.Controls.Add(Me.o_device_type)
        Me.Controls.Add(Me.o_device_mac_address)
        Me.Controls.Add(Me.o_device_identification)
        Me.Controls.Add(Me.o_device_name_hold)
        Me.Controls.Add(Me.o_access_token)
        Me.Controls.Add(Me.device_list)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(1302, 841)
        Me.Name = "frm_Main"
        Me.Text = "PrinoFen Camera"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.p_device_information.ResumeLayout(False)
        Me.p_device_information.PerformLayout()
        Me.p_device_command.ResumeLayout(False)
        Me.p_device_command.PerformLayout()
        Me.p_device_status.ResumeLayout(False)
        Me.p_device_status.PerformLayout()
        CType(Me.o_device_camera_image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
