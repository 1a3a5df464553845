Namespace My.Resources

    ''' <summary>
    ''' The entries of My Project\Resources.resx, embedded as Cyvelio.NPear.Resources.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Cyvelio.NPear.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ApplicationIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ApplicationIcon"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ApplicationTitle() As String
            Get
                Return ResourceManager.GetString("ApplicationTitle")
            End Get
        End Property

        Friend ReadOnly Property ApplicationId() As String
            Get
                Return ResourceManager.GetString("ApplicationId")
            End Get
        End Property

        Friend ReadOnly Property UserSettingFile() As String
            Get
                Return ResourceManager.GetString("UserSettingFile")
            End Get
        End Property

        Friend ReadOnly Property ZoomRoutineClassName() As String
            Get
                Return ResourceManager.GetString("ZoomRoutineClassName")
            End Get
        End Property

        Friend ReadOnly Property ZoomRoutineAssembly() As String
            Get
                Return ResourceManager.GetString("ZoomRoutineAssembly")
            End Get
        End Property

        Friend ReadOnly Property commandParamXml() As String
            Get
                Return ResourceManager.GetString("commandParamXml")
            End Get
        End Property

        Friend ReadOnly Property commandDescriptionXml() As String
            Get
                Return ResourceManager.GetString("commandDescriptionXml")
            End Get
        End Property

        Friend ReadOnly Property MessageDuplicateHotKey() As String
            Get
                Return ResourceManager.GetString("MessageDuplicateHotKey")
            End Get
        End Property

        Friend ReadOnly Property MessageFailedUserSettingLoading() As String
            Get
                Return ResourceManager.GetString("MessageFailedUserSettingLoading")
            End Get
        End Property

        Friend ReadOnly Property MessageFailedUserSettingSaving() As String
            Get
                Return ResourceManager.GetString("MessageFailedUserSettingSaving")
            End Get
        End Property

        Friend ReadOnly Property MessageFailedHotKeyRegistration() As String
            Get
                Return ResourceManager.GetString("MessageFailedHotKeyRegistration")
            End Get
        End Property

        Friend ReadOnly Property MessageInternalError() As String
            Get
                Return ResourceManager.GetString("MessageInternalError")
            End Get
        End Property
    End Module

End Namespace
