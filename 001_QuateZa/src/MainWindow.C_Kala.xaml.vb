Imports System.Data.SqlClient

Partial Public Class MainWindow
    Inherits System.Windows.Window
#Region "Reload And Get Data From SQL "

    ''' <summary>
    ''' Entity Framework context shared by all three import methods below. Each row is saved with
    ''' its own SaveChanges call, so rows already processed stay saved if a later row fails.
    ''' </summary>
    Private con As New QuateZaEntities

    ''' <summary>
    ''' متغیر ذخیره ماکزیمم شماره واردات شرکت بیمه در سی کامیون  SqlConection Var of (ShomareVaredateSherkatBimeDarCommunicator)
    ''' </summary>
    Private ShomareVaredateSherkatBimeDarCommunicator As String


    ''' <summary>
    ''' متغیر ذخیره ماکزیمم شماره واردات کالا در سی کامیون SqlConection Var of (ShomareVaredateKalaDarCommunicator)
    ''' </summary>
    Private ShomareVaredateKalaDarCommunicator As String

    ''' <summary>
    ''' متغیر ذخیره ماکزیمم شماره اعداد شهر در سی کامیون  SqlConection Var of (ShomareVaredateNumberCityDarCommunicator)
    ''' </summary>
    Private ShomareVaredateNumberCityDarCommunicator As String

    Sub C_InsuranceCompany()
        ' The connection is closed first so the state check below always finds it closed and opens
        ' it fresh. Closing an already closed SqlConnection has no effect.
        conObj.Close()

        Try
            Dim sql As String
            ' Rows come back in ascending VID order. For example, with a stored value of "120",
            ' rows 121, 130 and so on are applied in that order.
            sql = "SELECT * " & "FROM DataSources.InsuranceCompany where VID>@VID" & " order by VID"
            Dim ct As New SqlCommand(sql, conObj)
            ct.Parameters.AddWithValue("@VID", Trim(ShomareVaredateSherkatBimeDarCommunicator))

            If (conObj.State = ConnectionState.Closed) Then
                conObj.Open()
            End If
            Dim davar As SqlDataReader
            ' With CloseConnection, the connection closes when the reader is closed, and
            ' DataTable.Load closes the reader after loading it.
            davar = ct.ExecuteReader(CommandBehavior.CloseConnection)
            Dim t As New DataTable
            t.Load(davar)


            ' Same as Count >= 1. An empty result leaves the local table untouched.
            If (Convert.ToUInt32(t.Rows.Count) >= 1) Then
                For Each row As DataRow In t.Rows
                    Dim CodeInsuranceCompany As String = row("VID").ToString

                    ' The source VID is the key. When no local record has this Id, a new one is
                    ' inserted; otherwise the existing one is overwritten.
                    Dim addressCity = con.InsuranceCompany.Where(Function(c) c.Id = CodeInsuranceCompany).
                        FirstOrDefault()
                    If IsNothing(addressCity) Then
                        Dim InsuranceCompanytInsert As New InsuranceCompany

                        ' A VID that cannot be read as a string skips the whole row. Every other
                        ' column is copied on a best-effort basis.
                        Try
                            InsuranceCompanytInsert.Id = CType(row("VID"), String)
                        Catch ex As Exception
                            Continue For
                        End Try
                        Try
                            ' A column that fails the cast, such as a DBNull, is skipped silently.
                            ' The new record keeps that property's default value.
                            InsuranceCompanytInsert.Ename = CType(row("SherkatBime"), String)

                        Catch ex As Exception

                        End Try
                        Try
                            InsuranceCompanytInsert.Fname = CType(row("Masooliat"), String)

                        Catch ex As Exception

                        End Try
                        Try
                            InsuranceCompanytInsert.WebServiceAddress = CType(row("WebServiceAddress"), String)

                        Catch ex As Exception

                        End Try
                        Try
                            InsuranceCompanytInsert.ModifyDate = CType(row("ModifyDate"), String)

                        Catch ex As Exception

                        End Try


                        Dim eFassl1 As InsuranceCompany = con.InsuranceCompany.Add(InsuranceCompanytInsert)
                        ' Saving inside the loop makes each inserted row visible to the next row's
                        ' lookup, so a duplicate VID in the same batch updates the record instead
                        ' of inserting it twice.
                        Dim affectedRowsFassl1 As Integer = con.SaveChanges()
                    Else
                        Try
                            addressCity.Id = CType(row("VID"), String)
                        Catch ex As Exception

                        End Try
                        Try
                            ' On update, a failing column keeps the record's previous value for
                            ' that property, not a default.
                            addressCity.Ename = CType(row("SherkatBime"), String)

                        Catch ex As Exception

                        End Try
                        Try
                            addressCity.Fname = CType(row("Masooliat"), String)

                        Catch ex As Exception

                        End Try
                        Try
                            addressCity.WebServiceAddress = CType(row("WebServiceAddress"), String)

                        Catch ex As Exception

                        End Try
                        Try
                            addressCity.ModifyDate = CType(row("ModifyDate"), String)

                        Catch ex As Exception

                        End Try


                        con.SaveChanges()
                    End If

                Next
            End If
        Catch ex As Exception
            ' The connection is closed before the error is rethrown to the caller, so a failure
            ' does not leave it open.
            conObj.Close()
            Throw
        End Try
    End Sub
    Sub C_Kala()
        Dim sql As String
        sql = "SELECT * " & "FROM DataSources.Kala where VID>@VID" & " order by VID"
        Dim ct As New SqlCommand(sql, conObj)
        ct.Parameters.AddWithValue("@VID", Trim(ShomareVaredateKalaDarCommunicator))
        ' This method does not close conObj first. It relies on LoadTable to run the VID-filtered
        ' command.
        Dim t As DataTable = LoadTable(ct)
        If (Convert.ToUInt32(t.Rows.Count) >= 1) Then
            For Each row As DataRow In t.Rows

                ' Local goods are matched on the Kala column, not on VID. IranKodAnbar decides
                ' whether a new record may be created.
                Dim CodeKala As String = row("Kala").ToString
                Dim IranKodAnbar As String = row("IranKodAnbar").ToString

                ' Only local records with a non-empty IranCode count as a match. Records whose
                ' IranCode is empty are never found here.
                Dim _kala = con.Kala.Where(Function(c) c.Code = CodeKala And c.IranCode <> "").
                    FirstOrDefault()
                ' A record is inserted only when there is no match and IranKodAnbar is non-empty.
                ' When there is no match and IranKodAnbar is empty, the else branch runs with
                ' _kala as Nothing. Each assignment then throws into its empty Catch, and nothing
                ' is written for that row.
                If (IsNothing(_kala) And IranKodAnbar <> "") Then
                    Dim NewCity As New Kala
                    Try
                        NewCity.Code = CType(row("Kala"), String)
                    Catch ex As Exception
                        ' A Kala value that cannot be read as a string skips the row without
                        ' inserting anything.
                        Continue For
                    End Try
                    Try
                        NewCity.name = CType(row("kalaName"), String)
                    Catch ex As Exception

                    End Try

                    Try
                        NewCity.Comment = CType(row("Soorat"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        NewCity.IranCode = CType(row("IranKodAnbar"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        NewCity.elambar_ostan = CType(row("elambar_ostan"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        NewCity.DarsadHaghSazmanAzKerayePaye = CType(row("DarsadHaghSazmanAzKerayePaye"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        NewCity.ModifyDate = CType(row("ModifyDate"), String)

                    Catch ex As Exception

                    End Try
                    Dim _NewCity = con.Kala.Add(NewCity)
                    ' Saved per row, so a later row with the same Kala code finds this record and
                    ' updates it.
                    con.SaveChanges()
                Else
                    Try
                        ' The existing record is updated column by column. Columns that fail the
                        ' cast keep their old values.
                        _kala.Code = CType(row("Kala"), String)
                    Catch ex As Exception

                    End Try
                    Try
                        _kala.name = CType(row("kalaName"), String)
                    Catch ex As Exception

                    End Try

                    Try
                        _kala.Comment = CType(row("Soorat"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        _kala.IranCode = CType(row("IranKodAnbar"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        _kala.elambar_ostan = CType(row("elambar_ostan"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        _kala.DarsadHaghSazmanAzKerayePaye = CType(row("DarsadHaghSazmanAzKerayePaye"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        _kala.ModifyDate = CType(row("ModifyDate"), String)

                    Catch ex As Exception

                    End Try
                    Dim AffectedRowsNewCity As Integer = con.SaveChanges()
                End If

            Next
        End If
    End Sub
    Sub C_NumberCity()
        Dim sql As String
        ' The city-numbering rows use the same column names as the goods table: Kala holds the
        ' code and kalaName holds the name.
        sql = "SELECT * " & "FROM DataSources.dastorolamalshahr where VID>@VID" & " order by VID"
        Dim ct As New SqlCommand(sql, conObj)
        ct.Parameters.AddWithValue("@VID", Trim(ShomareVaredateNumberCityDarCommunicator))
        Dim t As DataTable = LoadTable(ct)
        If (Convert.ToUInt32(t.Rows.Count) >= 1) Then
            For Each row As DataRow In t.Rows

                Dim CodeNumberCity As String = row("Kala").ToString

                ' Matching is on Code alone, with no extra filter, so every source row either
                ' updates a match or inserts a new record.
                Dim _NumberCity = con.NumberingCities.Where(Function(c) c.Code = CodeNumberCity).
                    FirstOrDefault()

                If IsNothing(_NumberCity) Then
                    Dim NewNumberCity As New NumberingCities
                    Try
                        NewNumberCity.Code = CType(row("Kala"), String)
                    Catch ex As Exception
                        ' A code that cannot be read skips the row before anything is added to the
                        ' context.
                        Continue For
                    End Try
                    Try
                        NewNumberCity.name = CType(row("kalaName"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        NewNumberCity.ModifyDate = CType(row("ModifyDate"), String)

                    Catch ex As Exception

                    End Try
                    Dim _NewNumberCity = con.NumberingCities.Add(NewNumberCity)
                    ' Saved immediately so that a repeated code later in the batch is matched
                    ' instead of inserted again.
                    con.SaveChanges()
                Else
                    Try
                        _NumberCity.Code = CType(row("Kala"), String)
                    Catch ex As Exception

                    End Try
                    Try
                        _NumberCity.name = CType(row("kalaName"), String)

                    Catch ex As Exception

                    End Try
                    Try
                        _NumberCity.ModifyDate = CType(row("ModifyDate"), String)

                    Catch ex As Exception

                    End Try
                    ' Only name and ModifyDate can actually change here, because Code was the
                    ' lookup key and is set to the same value.
                    Dim AffectedRowsNumberCity As Integer = con.SaveChanges()
                End If

            Next
        End If
    End Sub
#End Region

End Class
