' Window counting down by decrementing the number shown in lblCounter, then possibly calling
' ebtalkon with stored fields.
Partial Public Class PooyeshList
    Inherits System.Windows.Window

    Private Async Function CountDownAndCancelAsync() As Task
        ' CInt throws if the label text isn't numeric.
        lblCounter.Content = (CInt(lblCounter.Content) - 1).ToString()
        If lblCounter.Content = "" Then
            Await ebtalkon(_ebtalEntity, _ebtalTable, CStr(_ebtalName), _ebtalReload)
        End If
    End Function

End Class
