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

        ' barnameh_form

        ' lists

        ' elambar

        ' screens

        ' operations

        ' missing_windows

        ' mainwindow

    End Module
End Namespace
