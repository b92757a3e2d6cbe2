''' <summary>
''' The About dialog: the program's title and version, and a Close button.
''' </summary>
Public Class AboutForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents l_title As New Label
    Friend WithEvents l_version As New Label
    Friend WithEvents b_close As New Button

    ''' <summary>
    ''' Builds every control in code: a bordered panel holding the two labels and the button, all
    ''' placed with fixed pixel bounds relative to that panel.
    ''' </summary>
    Public Sub New()
        Dim panel As New Panel
        panel.BackColor = Color.LightGreen
        panel.BorderStyle = BorderStyle.FixedSingle
        panel.SetBounds(12, 12, 360, 170)
        l_title.Text = My.Application.Info.Title
        l_version.Text = "Version " & My.Application.Info.Version.ToString
        l_title.SetBounds(3, 20, 352, 30)
        l_version.SetBounds(3, 60, 352, 30)
        b_close.Text = "Close"
        b_close.ForeColor = Color.White
        b_close.BackColor = common_prinofen.button_background_normal
        ' 106 + 148 / 2 = 180, half the panel's 360 width, so the button sits centred.
        b_close.SetBounds(106, 110, 148, 44)
        ' Gives all three controls one font and centres the text of the two labels only.
        For Each c As Control In New Control() {l_title, l_version, b_close}
            c.Font = New Font("Lucida Sans Unicode", 12.0!)
            If TypeOf c Is Label Then CType(c, Label).TextAlign = ContentAlignment.MiddleCenter
            panel.Controls.Add(c)
        Next
        Controls.Add(panel)
        ' The 360 by 170 panel at 12,12 ends at 372 by 182, leaving a 13-pixel margin at right and
        ' bottom.
        ClientSize = New Size(385, 195)
        StartPosition = FormStartPosition.CenterScreen
        Text = "About"
    End Sub

    Private Sub b_close_Click(sender As Object, e As EventArgs) Handles b_close.Click
        Close()
    End Sub
End Class
