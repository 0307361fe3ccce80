' Two asynchronous inquiries, by national code and by postal code, run against the same service
' client and turn each reply into a result tuple of display text, error text and a success flag.
' Each call builds its own client from the shared binding and address, sets credentials decrypted
' from the configuration, and opens the client. It awaits the inquiry, then closes the client
' before the reply is read. Service faults and other exceptions never propagate. They are caught
' and written into the error text, and the client is always passed to the same cleanup in Finally.
Imports System.Data.SqlClient
Imports System.IO
Imports System.ServiceModel
Imports QuateZa.QuateZaPortTypeClient
Imports QuateZa.PayanehKarWS

Partial Public Class Sazman

    ''' <summary>
    ''' Returns (CheckModels, errors, check). A reply with IsSuccessful false still returns normally
    ''' with empty errors, so callers must test the flag as well as the error text.
    ''' </summary>
    Async Function SazmanEstelamHagholmoamele(ByVal nationalcode As String) As Task(Of Tuple(Of String, String, Boolean))
        Dim check As Boolean = False
        Dim CheckModels As String = ""
        Dim errors As String = ""

        ' The client is declared outside Try so Finally can reach it, and it stays Nothing if the
        ' constructor throws.
        Dim cl As SazmanService.TRNServiceClient = Nothing
        Try
            Log(StringTable.GetText(4452))

            cl = New SazmanService.TRNServiceClient(Sazman.binding, Sazman.adress)
            ' The credentials have to be set before Open, because the client is opened with
            ' whatever credentials it holds at that point.
            cl.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            cl.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            cl.Open()
            Dim r = Await cl.Inquiry_LegalPersonAsync(nationalcode)
            ' Close runs before the reply is formatted, so everything below works only on the
            ' local reply object.
            cl.Close()

            If r.IsSuccessful Then
                check = True
                CheckModels &= StringTable.GetText(204861)
            Else
                check = False
                CheckModels &= StringTable.GetText(204930)
            End If
            CheckModels &= StringTable.GetText(204838)
            ' In VB, <> treats a Nothing string as equal to "", so a Nothing Name already fails
            ' the first test and is skipped.
            If r.Name <> "" AndAlso Not IsNothing(r.Name) Then CheckModels &= StringTable.GetText(199509) & r.Name & StringTable.GetText(17628)
            If r.LastName <> "" AndAlso Not IsNothing(r.LastName) Then CheckModels &= StringTable.GetText(205001) & r.LastName & StringTable.GetText(17628)
            If r.FullAddress <> "" AndAlso Not IsNothing(r.FullAddress) Then CheckModels &= r.FullAddress & StringTable.GetText(17628)
            If r.WarningDesc <> "" Then CheckModels &= r.WarningDesc & StringTable.GetText(17628)
            If r.ErrorDesc <> "" Then CheckModels &= r.ErrorDesc & StringTable.GetText(17628)

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            ' VB uses the first Catch whose type matches, so the typed faults must stay above the
            ' general FaultException, and that must stay above Exception. Each validation item
            ' adds its code and description to errors.
            Dim FaultEx = ex
            For Each item In FaultEx.Detail.ValidaitonFaultItems
                errors += item.ErrorCode & StringTable.GetText(198342) & item.ErrorDescription.ToString & StringTable.GetText(199123)
            Next

        Catch ex As FaultException(Of SazmanService.AccessControlFault)

            Dim FaultEx = ex

            errors += FaultEx.Message & StringTable.GetText(17628)
        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)

            Dim FaultEx = ex
            errors += FaultEx.Message & StringTable.GetText(17628)

        Catch ex As FaultException

            Dim FaultEx = ex

            errors += FaultEx.Message & StringTable.GetText(17628)
        Catch ex As Exception

            Dim FaultEx = ex

            errors += FaultEx.Message & StringTable.GetText(17628)
        Finally
            ' This runs on every path, including when cl is still Nothing because construction
            ' failed.
            AbortUnlessClosed(cl)
        End Try
        ' After a caught exception, check stays False and CheckModels is usually empty, because
        ' faults surface at the awaited call before any text is appended.
        Return Tuple.Create(Of String, String, Boolean)(CheckModels, errors, check)

    End Function

    ''' <summary>
    ''' This follows the same client lifecycle and fault handling as the legal-person inquiry, but
    ''' it lays out the reply fields differently.
    ''' </summary>
    Async Function SazmanKodPosti(ByVal kodeposti As String) As Task(Of Tuple(Of String, String, Boolean))
        Dim check As Boolean = False
        Dim CheckModels As String = ""
        Dim errors As String = ""

        Dim cl As SazmanService.TRNServiceClient = Nothing
        Try
            Log(StringTable.GetText(4452))

            cl = New SazmanService.TRNServiceClient(Sazman.binding, Sazman.adress)
            cl.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            cl.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            cl.Open()
            Dim r = Await cl.Inquiry_PostalCodeAsync(kodeposti)
            cl.Close()

            If r.IsSuccessful Then
                check = True
                CheckModels &= StringTable.GetText(205024)
            Else
                check = False
                CheckModels &= StringTable.GetText(205087)
            End If

            CheckModels &= StringTable.GetText(204838)
            ' SuccessfulDesc is only checked for Nothing and not for empty, and it is converted
            ' with ToString before it is appended.
            If Not IsNothing(r.SuccessfulDesc) Then CheckModels &= r.SuccessfulDesc.ToString & StringTable.GetText(17628)
            If r.WarningDesc <> "" Then CheckModels &= r.WarningDesc & StringTable.GetText(17628)
            If r.ErrorDesc <> "" Then CheckModels &= r.ErrorDesc & StringTable.GetText(17628)
            ' Name is appended with no trailing separator. LastName follows with text 4550 in
            ' front of it, and the separator comes before FullAddress instead of after it.
            If r.Name <> "" AndAlso Not IsNothing(r.Name) Then CheckModels &= r.Name
            If r.LastName <> "" AndAlso Not IsNothing(r.LastName) Then CheckModels &= StringTable.GetText(4550) & r.LastName
            If r.FullAddress <> "" AndAlso Not IsNothing(r.FullAddress) Then CheckModels &= StringTable.GetText(17628) & r.FullAddress

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim FaultEx = ex
            For Each item In FaultEx.Detail.ValidaitonFaultItems
                errors += item.ErrorCode & StringTable.GetText(198342) & item.ErrorDescription.ToString & StringTable.GetText(199123)
            Next

        Catch ex As FaultException(Of SazmanService.AccessControlFault)

            Dim FaultEx = ex

            errors += FaultEx.Message & StringTable.GetText(17628)
        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)

            Dim FaultEx = ex
            errors += FaultEx.Message & StringTable.GetText(17628)

        Catch ex As FaultException

            Dim FaultEx = ex

            errors += FaultEx.Message & StringTable.GetText(17628)
        Catch ex As Exception

            Dim FaultEx = ex

            errors += FaultEx.Message & StringTable.GetText(17628)
        Finally
            ' This is the same cleanup as the legal-person inquiry, and it runs whether the
            ' inquiry succeeded or threw.
            AbortUnlessClosed(cl)
        End Try
        Return Tuple.Create(Of String, String, Boolean)(CheckModels, errors, check)

    End Function
End Class
