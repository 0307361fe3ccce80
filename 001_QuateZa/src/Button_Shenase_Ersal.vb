''' <summary>
''' The one-time code the bill form sends to the sender's mobile (btn_otpcode_Click): the SMS
''' template key, the code, and when it was last sent (DateTime.ToFileTimeUtc).
''' </summary>
Public NotInheritable Class Button_Shenase_Ersal
    Public Shared tokenkey As String
    Public Shared token_code As String
    Public Shared token_time As Long
End Class
