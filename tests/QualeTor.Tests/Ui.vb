Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' window work on one UI thread, and answers every modal dialog that opens there,
''' keeping its text (a message box's message, or a form's class name).
''' </summary>
Module Ui
    Public ReadOnly Dialogs As New List(Of String)
    Public DialogAnswer As DialogResult = DialogResult.OK
    Private marshal As Control

    ' The stand-in's address, taken from http_proxy: the camera of the tests.
    Public ReadOnly StandIn As String = New Uri(Environment.GetEnvironmentVariable("http_proxy")).Authority

    Public Sub Run(ByVal action As Action)
        If marshal Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim ui_thread As New Thread(Sub()
                                            marshal = New Control
                                            marshal.CreateControl()
                                            Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
                                            AddHandler closer.Tick, AddressOf AnswerDialogs
                                            closer.Start()
                                            ready.Set()
                                            Application.Run()
                                        End Sub)
            ui_thread.SetApartmentState(ApartmentState.STA)
            ui_thread.IsBackground = True
            ui_thread.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        Dialogs.Clear()
        marshal.Invoke(New MethodInvoker(Sub()
                                             Try
                                                 action()
                                             Catch ex As Exception
                                                 failure = ex
                                             End Try
                                         End Sub))
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If dialog.Modal Then
                Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dialogs.Add(If(message Is Nothing, dialog.GetType().Name, message.GetValue(dialog)))
                dialog.DialogResult = DialogAnswer
            End If
        Next
    End Sub

    ''' <summary>
    ''' A new main window on fresh data files, with the sample catalogue unless told otherwise; behind
    ''' the licence, as after a valid check, its lists are loaded as the program loads them.
    ''' </summary>
    Public Function NewWindow(Optional ByVal behind_licence As Boolean = True, Optional ByVal catalogue As Boolean = True) As frm_Main
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        For Each name In {"settings.xml", "cameras.xml", PRINOFEN_DEVICES_FILE}
            File.Delete(Path.Combine(folder, name))
        Next
        If catalogue Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "device_catalogue.sample.xml"), Path.Combine(folder, PRINOFEN_DEVICES_FILE))
        LICENSE_ACCOUNT_ID = Nothing : LICENSE_KEY = Nothing : LICENSE_MAC_ADDRESS = Nothing
        LICENSE_EXPIRATION_DATE = Nothing : LICENSE_SUPPORT_EXPIRATION_DATE = Nothing : LICENSE_STATUS = 0
        Dim window As New frm_Main
        window.Show()
        If behind_licence Then
            LICENSE_STATUS = -1
            LICENSE_EXPIRATION_DATE = Today.AddYears(1).ToString("yyyy-MM-dd")
            LICENSE_SUPPORT_EXPIRATION_DATE = LICENSE_EXPIRATION_DATE
            window.p_device_information.Enabled = True
            window.p_device_command.Enabled = True
            window.p_device_status.Enabled = True
            Invoke(window, "LoadLists")
        End If
        Return window
    End Function

    ' Calls one of the window's own methods or handlers by name.
    Public Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim method As MethodInfo = target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        If args.Length = 0 AndAlso method.GetParameters().Length = 2 Then args = {Nothing, EventArgs.Empty}
        Return method.Invoke(target, args)
    End Function

    ' Fills the camera fields as a user does: name, make, model, then the address, user and password.
    Public Sub EnterCamera(ByVal window As frm_Main, ByVal name As String, ByVal make As String, ByVal model As String, ByVal address As String, Optional ByVal userid As String = "", Optional ByVal password As String = "")
        window.o_device_name.Text = name
        window.o_mfg_make.SelectedItem = make
        window.o_mfg_model.SelectedItem = model
        window.o_ip_address.Text = address
        window.o_ip_userid.Text = userid
        window.o_ip_password.Text = password
    End Sub
End Module
