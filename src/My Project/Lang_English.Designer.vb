Namespace My.Resources

    ' Strongly typed access to Lang_English.resx.
    Friend Module Lang_English

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("QualeTor.Lang_English", GetType(Lang_English).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ' The font name of every control in frm_Main.
        Friend ReadOnly Property lit_tahoma() As String
            Get
                Return ResourceManager.GetString("lit_tahoma")
            End Get
        End Property
    End Module
End Namespace
