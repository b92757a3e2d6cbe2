<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_License
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_License))
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.o_license_expiration = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.b_close = New System.Windows.Forms.Button()
        Me.l_invalid_computer = New System.Windows.Forms.Label()
        Me.b_transfer_license = New System.Windows.Forms.Button()
        Me.l_key_expired = New System.Windows.Forms.Label()
        Me.b_save_license_key = New System.Windows.Forms.Button()
        Me.l_key_valid = New System.Windows.Forms.Label()
        Me.o_account_id = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.l_key_invalid = New System.Windows.Forms.Label()
        Me.o_license_key = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.o_support_expiration = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LightGreen
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.o_support_expiration)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Controls.Add(Me.o_license_expiration)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.b_close)
        Me.Panel5.Controls.Add(Me.l_invalid_computer)
        Me.Panel5.Controls.Add(Me.b_transfer_license)
        Me.Panel5.Controls.Add(Me.l_key_expired)
        Me.Panel5.Controls.Add(Me.b_save_license_key)
        Me.Panel5.Controls.Add(Me.l_key_valid)
        Me.Panel5.Controls.Add(Me.o_account_id)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Controls.Add(Me.l_key_invalid)
        Me.Panel5.Controls.Add(Me.o_license_key)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Location = New System.Drawing.Point(12, 12)
        Me.Panel5.MinimumSize = New System.Drawing.Size(520, 206)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(520, 286)
        Me.Panel5.TabIndex = 2198
        '
        'o_license_expiration
        '
        Me.o_license_expiration.Enabled = False
        Me.o_license_expiration.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_license_expiration.Location = New System.Drawing.Point(192, 96)
        Me.o_license_expiration.MaxLength = 15
        Me.o_license_expiration.Name = "o_license_expiration"
        Me.o_license_expiration.ReadOnly = True
        Me.o_license_expiration.Size = New System.Drawing.Size(94, 26)
        Me.o_license_expiration.TabIndex = 2200
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(19, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 30)
        Me.Label1.TabIndex = 2201
        Me.Label1.Text = "License Expiration:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'b_close
        '
        Me.b_close.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_close.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_close.ForeColor = System.Drawing.Color.White
        Me.b_close.Location = New System.Drawing.Point(186, 225)
        Me.b_close.Name = "b_close"
        Me.b_close.Size = New System.Drawing.Size(148, 44)
        Me.b_close.TabIndex = 2199
        Me.b_close.Text = "Close"
        Me.b_close.UseVisualStyleBackColor = False
        '
        'l_invalid_computer
        '
        Me.l_invalid_computer.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_invalid_computer.ForeColor = System.Drawing.Color.Red
        Me.l_invalid_computer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_invalid_computer.Location = New System.Drawing.Point(3, 179)
        Me.l_invalid_computer.Name = "l_invalid_computer"
        Me.l_invalid_computer.Size = New System.Drawing.Size(512, 30)
        Me.l_invalid_computer.TabIndex = 2198
        Me.l_invalid_computer.Text = "Invalid Computer to Use License Key"
        Me.l_invalid_computer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'b_transfer_license
        '
        Me.b_transfer_license.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_transfer_license.Enabled = False
        Me.b_transfer_license.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_transfer_license.ForeColor = System.Drawing.Color.White
        Me.b_transfer_license.Location = New System.Drawing.Point(356, 225)
        Me.b_transfer_license.Name = "b_transfer_license"
        Me.b_transfer_license.Size = New System.Drawing.Size(148, 44)
        Me.b_transfer_license.TabIndex = 2197
        Me.b_transfer_license.Text = "Transfer License"
        Me.b_transfer_license.UseVisualStyleBackColor = False
        Me.b_transfer_license.Visible = False
        '
        'l_key_expired
        '
        Me.l_key_expired.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_key_expired.ForeColor = System.Drawing.Color.Red
        Me.l_key_expired.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_expired.Location = New System.Drawing.Point(3, 179)
        Me.l_key_expired.Name = "l_key_expired"
        Me.l_key_expired.Size = New System.Drawing.Size(512, 30)
        Me.l_key_expired.TabIndex = 2196
        Me.l_key_expired.Text = "License Key Has Expired"
        Me.l_key_expired.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.l_key_expired.Visible = False
        '
        'b_save_license_key
        '
        Me.b_save_license_key.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b_save_license_key.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_save_license_key.ForeColor = System.Drawing.Color.White
        Me.b_save_license_key.Location = New System.Drawing.Point(356, 26)
        Me.b_save_license_key.Name = "b_save_license_key"
        Me.b_save_license_key.Size = New System.Drawing.Size(148, 95)
        Me.b_save_license_key.TabIndex = 2192
        Me.b_save_license_key.Text = "Save License Key"
        Me.b_save_license_key.UseVisualStyleBackColor = False
        '
        'l_key_valid
        '
        Me.l_key_valid.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_key_valid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_valid.Location = New System.Drawing.Point(3, 179)
        Me.l_key_valid.Name = "l_key_valid"
        Me.l_key_valid.Size = New System.Drawing.Size(512, 30)
        Me.l_key_valid.TabIndex = 2195
        Me.l_key_valid.Text = "License Key Is Valid"
        Me.l_key_valid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.l_key_valid.Visible = False
        '
        'o_account_id
        '
        Me.o_account_id.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_account_id.Location = New System.Drawing.Point(192, 26)
        Me.o_account_id.MaxLength = 15
        Me.o_account_id.Name = "o_account_id"
        Me.o_account_id.Size = New System.Drawing.Size(154, 26)
        Me.o_account_id.TabIndex = 2193
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Location = New System.Drawing.Point(19, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(169, 30)
        Me.Label11.TabIndex = 2194
        Me.Label11.Text = "Account ID:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'l_key_invalid
        '
        Me.l_key_invalid.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_key_invalid.ForeColor = System.Drawing.Color.Red
        Me.l_key_invalid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.l_key_invalid.Location = New System.Drawing.Point(3, 179)
        Me.l_key_invalid.Name = "l_key_invalid"
        Me.l_key_invalid.Size = New System.Drawing.Size(512, 30)
        Me.l_key_invalid.TabIndex = 2192
        Me.l_key_invalid.Text = "License Key Is Invalid"
        Me.l_key_invalid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.l_key_invalid.Visible = False
        '
        'o_license_key
        '
        Me.o_license_key.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_license_key.Location = New System.Drawing.Point(192, 61)
        Me.o_license_key.MaxLength = 15
        Me.o_license_key.Name = "o_license_key"
        Me.o_license_key.Size = New System.Drawing.Size(154, 26)
        Me.o_license_key.TabIndex = 2189
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(19, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(169, 30)
        Me.Label3.TabIndex = 2190
        Me.Label3.Text = "License Key:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'o_support_expiration
        '
        Me.o_support_expiration.Enabled = False
        Me.o_support_expiration.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.o_support_expiration.Location = New System.Drawing.Point(192, 131)
        Me.o_support_expiration.MaxLength = 15
        Me.o_support_expiration.Name = "o_support_expiration"
        Me.o_support_expiration.ReadOnly = True
        Me.o_support_expiration.Size = New System.Drawing.Size(94, 26)
        Me.o_support_expiration.TabIndex = 2202
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(7, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(181, 30)
        Me.Label2.TabIndex = 2203
        Me.Label2.Text = "Support Expiration:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_License
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 311)
        Me.Controls.Add(Me.Panel5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_License"
        Me.Text = "Software License"
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel5 As Panel
    Friend WithEvents l_invalid_computer As Label
    Friend WithEvents b_transfer_license As Button
    Friend WithEvents l_key_expired As Label
    Friend WithEvents b_save_license_key As Button
    Friend WithEvents l_key_valid As Label
    Friend WithEvents o_account_id As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents l_key_invalid As Label
    Friend WithEvents o_license_key As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents b_close As Button
    Friend WithEvents o_license_expiration As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents o_support_expiration As TextBox
    Friend WithEvents Label2 As Label
End Class
