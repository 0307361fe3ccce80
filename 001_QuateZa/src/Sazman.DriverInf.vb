' Fetches a driver record by national code from a WCF service and maps it into a Str_Driver,
' returning it with an error string instead of throwing. The shared function opens an
' authenticated client, awaits the lookup, copies the reply field by field with fallbacks, then
' closes the client. Every fault is caught and turned into text, so a non-empty second item
' signals failure and the Str_Driver may be partly filled or left at its defaults.
Imports QuateZa.SazmanService
Imports System.ServiceModel

Partial Public Class Sazman

    Public Shared Async Function DriverInf(ByVal CodeMeli As String) As Task(Of Tuple(Of Str_Driver, String))

        Dim strDriver As New Str_Driver
        Dim ErrMSG As String = ""
        Dim client As TRNServiceClient = Nothing
        Try
            Log("u8000")
            ' Credentials must be set before Open; they come from encrypted settings passed
            ' through CodingWindows.Decrypt.
            client = New TRNServiceClient(binding, adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()
            Dim Driver As DriverInfo
            Driver = Await client.GetDriverByNational_IDAsync(CodeMeli)
            ' A missing record raises no exception, so it is reported only through the error
            ' string and strDriver stays unfilled.
            If Driver Is Nothing Then
                ErrMSG += "ke'"
            Else
                Try
                    ' An empty or absent card number is replaced by a fixed placeholder string,
                    ' and any exception while reading it lands on the same placeholder.
                    If Driver.CardNumber = "" Or IsNothing(Driver.CardNumber) Then
                        strDriver.ShomareHooshmand = "ke37706"
                    Else
                        strDriver.ShomareHooshmand = Driver.CardNumber
                    End If
                Catch ex As Exception
                    strDriver.ShomareHooshmand = "ke37706"
                End Try


                Try
                    strDriver.CodeMelli = Convert.ToString(Driver.NationalId)
                Catch ex As Exception
                    strDriver.CodeMelli = ""
                End Try

                ' Fields this service does not supply are set to empty strings, so callers see ""
                ' rather than Nothing.
                strDriver.ShomareParvande = ""

                strDriver.Name = Convert.ToString(Driver.Name)
                strDriver.Family = Convert.ToString(Driver.Family)
                strDriver.FatherName = Convert.ToString(Driver.FatherName)

                strDriver.TarikhTavalod = ""

                strDriver.ShahrMahalTavalod = Convert.ToString(Driver.BirthCityName)
                strDriver.CodeShahrMahalTavalod = Convert.ToString(Driver.BirthCityCode)
                strDriver.ShomareShenasname = ""
                strDriver.MahalSodoorShenasname = ""
                strDriver.ShahrMahalSokoonat = ""
                strDriver.Address = ""
                strDriver.Tel = Convert.ToString(Driver.Mobile)

                strDriver.TypeDriver = Convert.ToString(Driver.Driver_Type)

                strDriver.TypeGavahiname = Convert.ToString(Driver.NOVE_GAVAHINAMEH)
                strDriver.ShomareGavahiname = Convert.ToString(Driver.CertifcateNumber)
                strDriver.shahrsodoorgavahiname = Convert.ToString(Driver.CertifcateIssueCityName)

                strDriver.Codeshahrsodoorgavahiname = Convert.ToString(Driver.CertifcateIssueCityCode)
                strDriver.shsh = Convert.ToString(Driver.IdentifierNumber)
                strDriver.SodoorCartHooshmand = ""

                ' Day, Month and Year are copied one-to-one and joined without padding, so Year 1,
                ' Month 3, Day 4 gives "1/3/4"; any failure leaves the field empty.
                Try
                    Dim PersianDateValidThrough = New PersianDate
                    PersianDateValidThrough.Day = Driver.CardValidationDate.Day
                    PersianDateValidThrough.Month = Driver.CardValidationDate.Month
                    PersianDateValidThrough.Year = Driver.CardValidationDate.Year

                    strDriver.PayanEtebarCartHooshmand = Convert.ToString(PersianDateValidThrough.Year & "/" & PersianDateValidThrough.Month & "/" & PersianDateValidThrough.Day)
                Catch ex As Exception
                    strDriver.PayanEtebarCartHooshmand = ""
                End Try
                strDriver.CodeCartSalamat = ""
                ' The health card date goes through tarikhSplit rather than the PersianDate path
                ' above.
                strDriver.TarikhEtebarKartSalamat = Convert.ToString(tarikhSplit(Driver.TARIKH_ETEBAR_KART_SALAMAT))
                strDriver.ShomareBime = Convert.ToString(Driver.InsuranceId)
                strDriver.bime = Convert.ToString(Driver.InsuranceBranch)
                strDriver.EstelamVaziat = ""
                strDriver.Status = Convert.ToString(Driver.IsActive)
            End If

            ' Close is reached only on success; failures skip to the Finally below.
            client.Close()


        Catch ex As System.ServiceModel.FaultException(Of ValidationFault)
            For Each item As ValidaitonFaultItem In ex.Detail.ValidaitonFaultItems
                ' Each validation item adds "code-description" plus a carriage return and one more
                ' separator character, so several items stack up in ErrMSG.
                ErrMSG += item.ErrorCode & "-" & item.ErrorDescription.ToString & ChrW(13) + ChrW(1660)
            Next
        Catch ex As System.ServiceModel.FaultException(Of AccessControlFault)
            ErrMSG += ex.Message + " "

        Catch ex As System.ServiceModel.FaultException(Of ServiceInternalFault)
            ErrMSG += ex.Message + " "

        Catch ex As System.ServiceModel.FaultException
            ErrMSG += ex.Message + " "

        Catch ex As Exception
            ErrMSG += ex.Message + " "

        Finally
            ' Runs on every path, including when the constructor failed and client is still
            ' Nothing.
            AbortUnlessClosed(client)
        End Try
        ' The tuple is returned even on failure, so errors never propagate to the caller.
        Return New Tuple(Of Str_Driver, String)(strDriver, ErrMSG)
    End Function

End Class
