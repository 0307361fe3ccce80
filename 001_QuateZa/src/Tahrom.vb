''' <summary>
''' Texts of the code inquiry window: its field names and its input messages.
''' </summary>
Public Class Tahrom
    Public Const Khali As String = "این فیلد نباید خالی باشد، لطفا آن را وارد کنید."
    Public Const Kharej_Azsaz As String = "خطای ورود اطلاعات"
    Public Const Cod_KarbariMeli As String = "کد ملی"
    Public Const Cod_Shenasname As String = "شناسه ملی"
    Public Const Cod_Posti As String = "کد پستی"
End Class
