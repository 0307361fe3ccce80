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
        Friend ReadOnly Property WM As String
            Get
                Return ResourceManager.GetString("WM")
            End Get
        End Property
        Friend ReadOnly Property VEST As String
            Get
                Return ResourceManager.GetString("VEST")
            End Get
        End Property
        Friend ReadOnly Property ADF_NAME As String
            Get
                Return ResourceManager.GetString("ADF_NAME")
            End Get
        End Property
        Friend ReadOnly Property DateAdded As String
            Get
                Return ResourceManager.GetString("DateAdded")
            End Get
        End Property
        Friend ReadOnly Property eqw As String
            Get
                Return ResourceManager.GetString("eqw")
            End Get
        End Property
        Friend ReadOnly Property VesmartCard As String
            Get
                Return ResourceManager.GetString("VesmartCard")
            End Get
        End Property
        Friend ReadOnly Property SmS As String
            Get
                Return ResourceManager.GetString("SmS")
            End Get
        End Property
        Friend ReadOnly Property exvid As String
            Get
                Return ResourceManager.GetString("exvid")
            End Get
        End Property
        Friend ReadOnly Property VeDRIVER_NATIONAL As String
            Get
                Return ResourceManager.GetString("VeDRIVER_NATIONAL")
            End Get
        End Property
        Friend ReadOnly Property Vekood As String
            Get
                Return ResourceManager.GetString("Vekood")
            End Get
        End Property
        Friend ReadOnly Property raq As String
            Get
                Return ResourceManager.GetString("raq")
            End Get
        End Property
        Friend ReadOnly Property ADFID As String
            Get
                Return ResourceManager.GetString("ADFID")
            End Get
        End Property
        Friend ReadOnly Property ADTID As String
            Get
                Return ResourceManager.GetString("ADTID")
            End Get
        End Property
        Friend ReadOnly Property ADT_NAME As String
            Get
                Return ResourceManager.GetString("ADT_NAME")
            End Get
        End Property
        Friend ReadOnly Property Rene As String
            Get
                Return ResourceManager.GetString("Rene")
            End Get
        End Property
        Friend ReadOnly Property Raghv As String
            Get
                Return ResourceManager.GetString("Raghv")
            End Get
        End Property
        Friend ReadOnly Property KHAL As String
            Get
                Return ResourceManager.GetString("KHAL")
            End Get
        End Property
        Friend ReadOnly Property eshtebahsodor As String
            Get
                Return ResourceManager.GetString("eshtebahsodor")
            End Get
        End Property
        Friend ReadOnly Property TASON As String
            Get
                Return ResourceManager.GetString("TASON")
            End Get
        End Property
        Friend ReadOnly Property MOSDENAMAASh As String
            Get
                Return ResourceManager.GetString("MOSDENAMAASh")
            End Get
        End Property
        Friend ReadOnly Property FololS As String
            Get
                Return ResourceManager.GetString("FololS")
            End Get
        End Property

    End Module
End Namespace
