''' <summary>
''' The Tag values of the transfer/trip states Barnameh_list can be opened for and the titles it
''' shows for them. Each value differs from the Tags MainWindow passes ("0", "1", "3", "8" to "16").
''' </summary>
Public Module Barnameh_states
    Public Const Havaleh_Sar_Resid As String = "Havaleh_Sar_Resid"
    Public Const Havaleh_Sadar_Nashode As String = "حواله صادر نشده"
    Public Const Dar_Masir As String = "Dar_Masir"
    Public Const Dar_Masir_title As String = "در مسیر"
    Public Const Dar_mabda As String = "Dar_mabda"
    Public Const Dar_mabda_title As String = "در مبدا"
    Public Const Resid_be_maghsad As String = "Resid_be_maghsad"
    Public Const Resid_be_maghsad_title As String = "رسیده به مقصد"
    Public Const Tayid_Zoodhange As String = "Tayid_Zoodhange"
    Public Const Tayid_Zoodhange_Title As String = "تایید زودهنگام"
    Public Const Tayid_dirkard As String = "Tayid_dirkard"
    Public Const Tayid_dirkard_title As String = "تایید دیرکرد"
    Public Const Dar_entezar_tayid_maghsad As String = "Dar_entezar_tayid_maghsad"
    Public Const Dar_entezar_tayid_maghsad_title As String = "در انتظار تایید مقصد"
    Public Const BargiriMovafagh As String = "BargiriMovafagh"
    Public Const BargiriNotMovafagh As String = "BargiriNotMovafagh"
    Public Const Havaleh_Sadar_shode As String = "Havaleh_Sadar_shode"
    Public Const Havaleh_dar_entezar As String = "Havaleh_dar_entezar"
    Public Const ToMasdaBozorgtar As String = "ToMasdaBozorgtar"
    Public Const Ha_Bargiri As String = "Ha_Bargiri"
End Module
