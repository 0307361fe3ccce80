''' <summary>
''' The one-time code that the bill form texts to the sender, with the key of the SMS service and
''' the time it was last sent.
''' </summary>
Public Class Button_Shenase_Ersal

    ''' <summary>
    ''' The SMS service key, stored in ConfigApp.tokenk.
    ''' </summary>
    Public Shared ReadOnly Property tokenkey As String
        Get
            Using db As New QuateZaEntities
                Return db.ConfigApp.Select(Function(c) c.tokenk).FirstOrDefault()
            End Using
        End Get
    End Property

    ''' <summary>
    ''' A five-digit code, drawn once for each run of the program.
    ''' </summary>
    Public Shared token_code As String = New Random().Next(10000, 100000).ToString()

    ''' <summary>
    ''' When the code was last sent, as DateTime.ToFileTimeUtc; 0 until then.
    ''' </summary>
    Public Shared token_time As Long

End Class
