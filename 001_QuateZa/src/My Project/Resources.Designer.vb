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

        ' print
        Friend ReadOnly Property kh1 As String
            Get
                Return ResourceManager.GetString("kh1")
            End Get
        End Property
        Friend ReadOnly Property cachePath As String
            Get
                Return ResourceManager.GetString("cachePath")
            End Get
        End Property
        Friend ReadOnly Property Persian As String
            Get
                Return ResourceManager.GetString("Persian")
            End Get
        End Property

        ' barnameh_form
        Friend ReadOnly Property txt_messag_SelectKala As String
            Get
                Return ResourceManager.GetString("txt_messag_SelectKala")
            End Get
        End Property

        Friend ReadOnly Property txt_messag_namayande_jadid_ersal_darkhast As String
            Get
                Return ResourceManager.GetString("txt_messag_namayande_jadid_ersal_darkhast")
            End Get
        End Property

        Friend ReadOnly Property txt_filter_krvkhane_kvta As String
            Get
                Return ResourceManager.GetString("txt_filter_krvkhane_kvta")
            End Get
        End Property

        Friend ReadOnly Property txt_message_kar_mavard_akhtar As String
            Get
                Return ResourceManager.GetString("txt_message_kar_mavard_akhtar")
            End Get
        End Property

        Friend ReadOnly Property txt_error_pak_kardan_girande As String
            Get
                Return ResourceManager.GetString("txt_error_pak_kardan_girande")
            End Get
        End Property

        ' lists

        ' elambar

        ' screens

        ' operations

        ' missing_windows

        ' mainwindow

    End Module
End Namespace
