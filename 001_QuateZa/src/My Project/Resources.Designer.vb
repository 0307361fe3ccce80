Namespace My.Resources
    ''' <summary>The program's string resources (My Project\Resources.resx).</summary>
    Friend Module Resources
        Private _resourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If _resourceManager Is Nothing Then _resourceManager = New Global.System.Resources.ResourceManager("QuateZa.Resources", GetType(Resources).Assembly)
                Return _resourceManager
            End Get
        End Property

        ' services
        Friend ReadOnly Property str_SazmanConnection As String
            Get
                Return ResourceManager.GetString("str_SazmanConnection")
            End Get
        End Property

        Friend ReadOnly Property str_InvalidSmartCardNumber As String
            Get
                Return ResourceManager.GetString("str_InvalidSmartCardNumber")
            End Get
        End Property

        Friend ReadOnly Property str_CodeMahalShomareGozariPakeNashode As String
            Get
                Return ResourceManager.GetString("str_CodeMahalShomareGozariPakeNashode")
            End Get
        End Property

        Friend ReadOnly Property str_MahalShomareGozariPakeNashode As String
            Get
                Return ResourceManager.GetString("str_MahalShomareGozariPakeNashode")
            End Get
        End Property

        Friend ReadOnly Property str_RequestNumber As String
            Get
                Return ResourceManager.GetString("str_RequestNumber")
            End Get
        End Property


        ' print

        ' barnameh_form

        ' lists

        ' elambar

        ' screens

        ' operations

        ' missing_windows

        ' mainwindow

    End Module
End Namespace
