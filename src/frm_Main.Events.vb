Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    'Class: frm_Main.vb
    'Project: QualeTor

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Runs on every text change in o_mfg_model, so once per keystroke.
    ''' </summary>
    Private Sub OnModelTextChanged(sender As Object, e As EventArgs) Handles o_mfg_model.TextChanged
        ResolveSelectedModel()
    End Sub

    Private Sub OnIpAddressChanged(sender As Object, e As EventArgs) Handles o_ip_address.TextChanged
        UpdateControlState()
    End Sub

    Private Sub SaveSnapshot_Click(sender As Object, e As EventArgs) Handles o_device_camera_image.Click
        Dim sNewFile As String = Application.StartupPath & IO.Path.DirectorySeparatorChar & "default.jpg"
        ' Does nothing while the picture box holds no image; each click overwrites the same
        ' default.jpg beside the executable.
        If o_device_camera_image.Image Is Nothing Then Exit Sub
        o_device_camera_image.Image.Save(sNewFile)
        Process.Start(sNewFile)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
