Imports System.Data.SqlClient
Imports System.Windows
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Pulls the organisation's licence and configuration from the central SQL Server into the
    ''' local context db and shows the result on the main window. It reads the newest local rows
    ''' first, then two server queries keyed by the organisation code: the ConfigApp row and the
    ''' users row. Each field is copied inside its own Try, so one bad column is skipped and the
    ''' rest still load. The outer Try ends the method silently on any uncaught error.
    ''' </summary>
    Public Sub ReciveDBOnline()
        Try
            ' FirstOrDefault returns Nothing on an empty table, so the .SazmanCode read throws and
            ' the outer Catch ends the whole method. That means a local CompanyInf row must exist
            ' before this runs. The code is trimmed later before being used as @CodeSazman.
            Dim var_CompanyInf = db.CompanyInf.Select(Function(x) x).FirstOrDefault
            GlobalSazmanCodeStr = var_CompanyInf.SazmanCode

            ' Each of these ordered queries keeps only the newest row's change stamp in a shared
            ' field. The field is left for other code to compare against the server. An empty
            ' table throws here, as described for CompanyInf.
            Dim var_Bargir = db.Bargir.Select(Function(x) x).OrderByDescending(Function(x) x.ModifyDate).FirstOrDefault
            bargirModifyDate = var_Bargir.ModifyDate

            Dim var_Cities = db.Cities.Select(Function(x) x).OrderByDescending(Function(x) x.Modifydate).FirstOrDefault
            citiesModifydate = var_Cities.Modifydate

            ' This is the local ConfigApp entity that is filled below and saved by the later
            ' db.SaveChanges. thisDBversion is the program's own version and is compared with the
            ' server's aa_DateDB.
            Dim var_ConfigApp = db.ConfigApp.Select(Function(x) x).FirstOrDefault
            thisDBversion = var_ConfigApp.thisDBversion
            IpDBServer = var_ConfigApp.IpDBServer
            DbName = var_ConfigApp.DbName

            Dim var_InsuranceCompany = db.InsuranceCompany.Select(Function(x) x).OrderByDescending(Function(x) x.ModifyDate).FirstOrDefault
            insuranceCompanyModifyDate = var_InsuranceCompany.ModifyDate

            Dim var_Kala = db.Kala.Select(Function(x) x).OrderByDescending(Function(x) x.ModifyDate).FirstOrDefault
            kalaModifyDate = var_Kala.ModifyDate

            Dim var_NumberingCities = db.NumberingCities.Select(Function(x) x).OrderByDescending(Function(x) x.ModifyDate).FirstOrDefault
            numberingCitiesModifyDate = var_NumberingCities.ModifyDate

            ' Ostan is sorted by LastUpdate rather than ModifyDate, yet the result still goes into
            ' OstanModifyDate.
            Dim var_Ostan = db.Ostan.Select(Function(x) x).OrderByDescending(Function(x) x.LastUpdate).FirstOrDefault
            OstanModifyDate = var_Ostan.LastUpdate

            Dim var_Package = db.Package.Select(Function(x) x).OrderByDescending(Function(x) x.ModifyDate).FirstOrDefault
            PackageModifyDate = var_Package.ModifyDate

            Dim var_VasileName = db.VasileName.Select(Function(x) x).OrderByDescending(Function(x) x.ModifyDate).FirstOrDefault
            vasileNameModifyDate = var_VasileName.ModifyDate

            ' BarnameError uses a lower-case modifydate property, so the member name must match
            ' that entity exactly.
            Dim var_BarnameError = db.BarnameError.Select(Function(x) x).OrderByDescending(Function(x) x.modifydate).FirstOrDefault
            barnameErrorModifyDate = var_BarnameError.modifydate

            ' The ostan column of users acts as a licence flag. The code is passed as a parameter
            ' and not concatenated, and Trim removes padding that would make the match fail.
            Dim main As String = "select ostan from users where CodeSazman=@CodeSazman"
            Dim cmd_main As New SqlCommand(main, conObj)
            cmd_main.Parameters.AddWithValue("@CodeSazman", Trim(GlobalSazmanCodeStr))
            ' conObj stays open from here until the later conObj.Close. Every server command below
            ' shares it.
            conObj.Open()
            ' If no users row matches, ExecuteScalar returns Nothing, which the late-bound
            ' comparison treats as 0. So both a zero flag and an unknown organisation show the
            ' warning and shut the app down. Nothing has been written to the local database at
            ' this point.
            If cmd_main.ExecuteScalar = 0 Then
                Dim msg_result_main = PersianMessageBox_Mhclass.Show("دوره پشتیبانی به پایان رسیده، برای تمدید به نماینده خود و یا شرکت نمونه‌افزار تماس خود را برقرار نمایید", "", MsgMhButton.OK, MsgMhIcon.Warn)
                System.Windows.Application.Current.Shutdown()
                Exit Sub
            End If
            ' This is a single-row read of the server ConfigApp table. The column list must
            ' contain every name read below through reader.Item or serverConfig, or that access
            ' throws.
            Dim sql2 As String = "select e,e2,activedate,FullActive,ServerNo,ClientNo,aa_DateDB,bb_MessageThis, " & _
                                 "Ba_MessagePayan,Bedehkari,Bestankari,BestanMande,BarnameOnlineId,BarnameOnlinePass,HavaleOnlineId," & _
                                 "HavaleOnlinePass,BimeOnlineId ,BimeOnlinePass,DigitalSignType,TokenSerial,SazmanClientVersion," & _
                                 "SazmanBarnameOnlineWebserviceAddress,SazmanHavaleOnlineWebserviceAddress,DarayiOnlineWebserviceAddress,OmoomiMessage,masiryab_ID,masiryab_pass,masiryab_url1,masiryab_url2,masiryab_Elzam,masiryab1or2,masiryabapikey " & _
                                 ",BarnameOnlineEjbariChapbarnameh,ErsalSRnameOnMelliCode,ErsalSRaddressOnPostCode,ChapSRnameOnMelliCode,ChapSRaddressOnPostCode,shbimex,pooyeshstartdate,pooyeshcountdate,PooyeshMalekServiceAddress,BimeAddTaxToSazman,ServiceJpgDriver,emailaddress,keysanCooperationCode,keysanServiceAddress from ConfigApp"
            Dim cmd As New SqlCommand(sql2, conObj)
            Dim reader As SqlDataReader = cmd.ExecuteReader
            ' Read is assumed to succeed. With no rows, the first Item access throws and the outer
            ' Catch abandons the load.
            Dim isread5 As Boolean = reader.Read
            ' These columns are kept as Object so that DBNull survives until the later guarded
            ' CStr calls.
            Dim aa_DateDB As Object = reader.Item("aa_DateDB")
            Dim SazmanClientVersion As Object = reader.Item("SazmanClientVersion")
            Dim SazmanBarnameOnlineWebserviceAddress As Object = reader.Item("SazmanBarnameOnlineWebserviceAddress")
            Dim SazmanHavaleOnlineWebserviceAddress As Object = reader.Item("SazmanHavaleOnlineWebserviceAddress")
            Dim DarayiOnlineWebserviceAddress As Object = reader.Item("DarayiOnlineWebserviceAddress")
            Dim OmoomiMessage As Object = reader.Item("OmoomiMessage")
            Dim mande_saat_str As String = ""
            ' CBool and CStr here are outside any inner Try. A DBNull in any of these columns
            ' makes the whole method stop at this point.
            Dim BarnameOnlineEjbariChapbarnameh_sql As Boolean = CBool(reader.Item("BarnameOnlineEjbariChapbarnameh"))
            Dim ErsalSRnameOnMelliCode_sql As Boolean = CBool(reader.Item("ErsalSRnameOnMelliCode"))
            Dim ErsalSRaddressOnPostCode_sql As Boolean = CBool(reader.Item("ErsalSRaddressOnPostCode"))
            Dim ChapSRnameOnMelliCode_sql As Boolean = CBool(reader.Item("ChapSRnameOnMelliCode"))
            Dim ChapSRaddressOnPostCode_sql As Boolean = CBool(reader.Item("ChapSRaddressOnPostCode"))
            Dim shbimex_sql As String = CStr(reader.Item("shbimex"))
            Dim pooyeshstartdate_sql As String = CStr(reader.Item("pooyeshstartdate"))
            Dim pooyeshcountdate_sql As String = CStr(reader.Item("pooyeshcountdate"))
            Dim PooyeshMalekServiceAddress_sql As String = CStr(reader.Item("PooyeshMalekServiceAddress"))
            Dim BimeAddTaxToSazman_sql As String = CStr(reader.Item("BimeAddTaxToSazman"))
            Dim ServiceJpgDriver_sql As String = CStr(reader.Item("ServiceJpgDriver"))
            Dim emailaddress_sql As String = CStr(reader.Item("emailaddress"))
            Dim keysanCooperationCode_sql As String = CStr(reader.Item("keysanCooperationCode"))
            Dim keysanServiceAddress_sql As String = CStr(reader.Item("keysanServiceAddress"))
            ' This is a late-bound Object comparison between the server's version and the
            ' program's version. It only informs the user and never blocks startup.
            If aa_DateDB > thisDBversion Then
                Dim msg_result7 = PersianMessageBox_Mhclass.Show("نسخه برنامه " & thisDBversion & " و نسخه پایگاه داده " & aa_DateDB & vbCrLf & vbCrLf & "لطفا برنامه را بروزرسانی نمائید.", "", MsgMhButton.OK, MsgMhIcon.Information)
            End If
            ' The server's ConfigApp row is kept, as the users query below reads other columns.
            Dim serverConfig As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            ' The whole row is copied into a case-insensitive dictionary before the reader closes.
            ' Later lines can then read any ConfigApp column by name after the connection has been
            ' reused for the users queries.
            For i = 0 To reader.FieldCount - 1
                serverConfig(reader.GetName(i)) = reader.GetValue(i)
            Next
            ' The reader must be closed here because the next commands run on the same connection
            ' while it stays open.
            reader.Close()
            ' This keeps an empty string when the sazpayam query below fails or returns DBNull,
            ' and in that case TokenSerial is left untouched later.
            Dim EnableSazpayamSql As String = ""

            ' This block is guarded separately so that a missing users row or a null sazpayam does
            ' not abort the load. Only sazpayam is used; sazpayam2 is selected but never read.
            Try
                Dim sqlStrSajpyamActive As String = "select sazpayam,sazpayam2 from users where CodeSazman=@CodeSazman"
                Dim v As New SqlCommand(sqlStrSajpyamActive, conObj)
                v.Parameters.AddWithValue("@CodeSazman", Trim(GlobalSazmanCodeStr))
                Dim rr As SqlDataReader = v.ExecuteReader
                Dim isread44 As Boolean = rr.Read
                EnableSazpayamSql = rr.Item("sazpayam")
                rr.Close()
            Catch ex As Exception

            End Try


            ' reader3 stays open until after the FullActive check further down. All reader3.Item
            ' calls must therefore come before reader3.Close.
            Dim sql3 As String = "select sazpayam,Email,kanoonservice,PhoneMandeBodjeh,nobatdehi_elambar, sendtoseebarname,nobatdehiejbari, ExpireOnAb,idmovadian,passmovadian,elzampayer,elzamtahvilgirande,Pishok,Elzamupdate,haghsazmanok,masiryab_ID,masiryab_pass,masiryab_url1,masiryab_url2,masiryab_Elzam,masiryab1or2,masiryabapikey,UnicShenaseMaliyati from users where CodeSazman=@CodeSazman"
            Dim cmd3 As New SqlCommand(sql3, conObj)
            cmd3.Parameters.AddWithValue("@CodeSazman", Trim(GlobalSazmanCodeStr))
            Dim reader3 As SqlDataReader = cmd3.ExecuteReader
            ' The result of Read is not checked. On an empty result every reader3.Item call below
            ' throws, and its own Catch absorbs the error.
            reader3.Read()
            Dim onlineejbari1 As Boolean
            ' These three assignments share one Try, so a failure in any of them skips the ones
            ' after it. onlineejbari is a class-level field, while onlineejbari1 is local and
            ' keeps False when skipped.
            Try
                var_ConfigApp.UnicMessage = CStr(serverConfig("bb_MessageThis"))
                onlineejbari = CBool(reader3.Item("onlineejbari"))
                onlineejbari1 = CBool(reader3.Item("onlineejbari1"))
            Catch ex As Exception

            End Try

            ' SaveChanges here persists every change tracked so far, not just Name. That includes
            ' UnicMessage set above, and it happens even if the app later shuts down before the
            ' final save.
            Try
                var_CompanyInf.Name = CStr(serverConfig("e"))
                db.SaveChanges()
            Catch ex As Exception

            End Try
            ' e2 holds the activation date as text with slash separators. The code expects the
            ' form yyyy/MM/dd, and its digit-only form in activedate is used for numeric
            ' comparisons below.
            Try
                mande_saat_str = CStr(serverConfig("e2"))

                lblActiceDate.Content = "تاریخ فعال سازی " & mande_saat_str.ToString
                activedate = mande_saat_str.ToString.Replace("/", "").ToString
            Catch ex As Exception

            End Try
            ' Assignments from serverConfig are late-bound conversions of Object. A DBNull or
            ' mismatched type throws, and the local field keeps its previous value.
            Try
                var_ConfigApp.FullActive = serverConfig("FullActive")
            Catch ex As Exception

            End Try
            Try
                var_ConfigApp.ServerNo = serverConfig("ServerNo")
            Catch ex As Exception

            End Try
            Try
                var_ConfigApp.ClientNo = serverConfig("ClientNo")

            Catch ex As Exception

            End Try
            ' Each target column takes its value from the server column named in the brackets.
            ' Those names do not have to match the local property names.
            Try
                var_ConfigApp.PoolKolliFasli = serverConfig("Bedehkari")
            Catch ex As Exception

            End Try
            Try
                var_ConfigApp.Bedehkari = serverConfig("Bestankari")
            Catch ex As Exception

            End Try
            Try
                var_ConfigApp.Bestankari = serverConfig("BestanMande")
            Catch ex As Exception

            End Try
            Try
                var_ConfigApp.Mande_g_pardakht = reader3.Item("Mande_g_pardakht")
            Catch ex As Exception
            End Try

            ' Credentials and service addresses are stored through CodingWindows.Encrypt with
            ' True. Readers elsewhere must reverse the same call.
            Try
                var_ConfigApp.BarnameOnlineId = CodingWindows.Encrypt(CStr(serverConfig("BarnameOnlineId")), True)
            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.BarnameOnlinePass = CodingWindows.Encrypt(CStr(serverConfig("BarnameOnlinePass")), True)
            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.HavaleOnlineId = CodingWindows.Encrypt(CStr(serverConfig("HavaleOnlineId")), True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.HavaleOnlinePass = CodingWindows.Encrypt(CStr(serverConfig("HavaleOnlinePass")), True)
            Catch ex As Exception
            End Try

            Try
                var_ConfigApp.BimeOnlineId = CodingWindows.Encrypt(CStr(serverConfig("BimeOnlineId")), True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.BimeOnlinePass = CodingWindows.Encrypt(CStr(serverConfig("BimeOnlinePass")), True)

            Catch ex As Exception
            End Try
            Try
                ' The users query does not list this column, so reader3.Item throws, is caught,
                ' and the stored value stays as it was.
                var_ConfigApp.CentralServerOnlineId = CodingWindows.Encrypt(CStr(reader3.Item("CentralServerOnlineId")), True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.CentralServerOnlinePass = CodingWindows.Encrypt(CStr(reader3.Item("CentralServerOnlinePass")), True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.DarayiOnlineId = CodingWindows.Encrypt(CStr(reader3.Item("DarayiOnlineId")), True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.DarayiOnlinePass = CodingWindows.Encrypt(CStr(reader3.Item("DarayiOnlinePass")), True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.CentralServerWebServiceAddress = CStr(reader3.Item("CentralServerWebServiceAddress"))

            Catch ex As Exception
            End Try

            Try
                var_ConfigApp.DigitalSignType = serverConfig("DigitalSignType")
            Catch ex As Exception
            End Try

            ' The serial is overwritten only when the users query actually produced a non-empty
            ' sazpayam. Otherwise the existing local TokenSerial stays.
            If Not EnableSazpayamSql = "" Then
                var_ConfigApp.TokenSerial = EnableSazpayamSql
            End If
            Try
                var_ConfigApp.printoldbarnameh = reader3.Item("printoldbarnameh")
            Catch ex As Exception
            End Try
            Try
                ' These values were captured from the first reader before it closed. They stay
                ' readable here even though that reader is gone.
                var_ConfigApp.SazmanClientVersion = CodingWindows.Encrypt(CStr(SazmanClientVersion), True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.SazmanBarnameOnlineWebserviceAddress = CStr(SazmanBarnameOnlineWebserviceAddress)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.SazmanHavaleOnlineWebserviceAddress = CStr(SazmanHavaleOnlineWebserviceAddress)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.DarayiOnlineWebserviceAddress = CStr(DarayiOnlineWebserviceAddress)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.OmoomiMessage = CStr(OmoomiMessage)
            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.EjbarOnlineForChapBarnameh = BarnameOnlineEjbariChapbarnameh_sql

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.ErsalSRnameOnMelliCode = ErsalSRnameOnMelliCode_sql

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.ErsalSRaddressOnPostCode = ErsalSRaddressOnPostCode_sql

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.ChapSRnameOnMelliCode = ChapSRnameOnMelliCode_sql

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.ChapSRaddressOnPostCode = ChapSRaddressOnPostCode_sql

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.shbimex = CodingWindows.Encrypt(shbimex_sql, True)

            Catch ex As Exception
            End Try
            ' Unlike most fields, these two fall back to fixed defaults in their Catch instead of
            ' keeping the old value.
            Try
                var_ConfigApp.pooyeshstartdate = pooyeshstartdate_sql
            Catch ex As Exception
                var_ConfigApp.pooyeshstartdate = "1400/03/01"
            End Try
            Try
                var_ConfigApp.pooyeshcountdate = pooyeshcountdate_sql
            Catch ex As Exception
                var_ConfigApp.pooyeshcountdate = "10"
            End Try
            Try
                var_ConfigApp.PooyeshMalekServiceAddress = CodingWindows.Encrypt(PooyeshMalekServiceAddress_sql, True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.BimeAddTaxToSazman = CBool(BimeAddTaxToSazman_sql.ToString)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.ServiceJpgDriver = CodingWindows.Encrypt(ServiceJpgDriver_sql.ToString, True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.emailaddress = CodingWindows.Encrypt(emailaddress_sql.ToString, True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.keysanCooperationCode = CodingWindows.Encrypt(keysanCooperationCode_sql.ToString, True)

            Catch ex As Exception
            End Try
            Try
                var_ConfigApp.keysanServiceAddress = keysanServiceAddress_sql.ToString
            Catch ex As Exception
            End Try
            Try

                ' This derived check number is stored in ActiveDate. For example, a date stripped
                ' to 100 and a SazmanCode of 7 give (100 + 7) * 2 = 214. A missing or non-numeric
                ' date or code is treated as a failed activation, so the app shuts down before the
                ' final SaveChanges.
                Dim numberActiveDate As Decimal = (Convert.ToInt32(mande_saat_str.Replace("/", "")) + Convert.ToInt32(var_CompanyInf.SazmanCode)) * 2
                var_ConfigApp.ActiveDate = numberActiveDate
            Catch ex As Exception
                Dim msg_result7 = PersianMessageBox_Mhclass.Show("کد فعال سازی پیدا نشد لطفا ارتباط با سرور بررسی شود", "", MsgMhButton.OK, MsgMhIcon.Warn)
                System.Windows.Application.Current.Shutdown()
                Exit Sub
            End Try
            ' This line has no local Try. onlineejbari holds whatever value the field already had
            ' if the earlier read failed.
            var_CompanyInf.sazpayam = CodingWindows.Encrypt(onlineejbari.ToString, True)

            Try
                var_CompanyInf.sazpayam2 = CodingWindows.Encrypt(onlineejbari1.ToString, True)
            Catch ex As Exception
            End Try
            Try
                var_CompanyInf.Email = CStr(reader3.Item("Email"))
            Catch ex As Exception
            End Try
            Try
                ' The Or here does not short-circuit, and comparing DBNull with a string throws.
                ' In both the null case and the empty case the field ends up as an empty string.
                Dim kanoonservice_str As Object = reader3.Item("kanoonservice")
                If kanoonservice_str = "" Or IsNothing(kanoonservice_str) Then
                    var_CompanyInf.kanoonservice = ""
                Else
                    var_CompanyInf.kanoonservice = CodingWindows.Encrypt(kanoonservice_str, True)
                End If

            Catch ex As Exception
                var_CompanyInf.kanoonservice = ""
            End Try
            Try
                ' There are three label states: nothing registered, the marker "End" meaning it is
                ' managed from the admin panel, or the remaining mobile charge shown as is.
                Dim Phone_Mande_str As Object = reader3.Item("PhoneMandeBodjeh")
                If Phone_Mande_str = "" Or IsNothing(Phone_Mande_str) Then
                    lblActiveMobile.Content = "ثبت نشده"
                Else
                    If Phone_Mande_str = "End" Then
                        lblActiveMobile.Content = "فعال در پنل مدیریتی"
                    Else
                        lblActiveMobile.Content = "شارژ موبایل : " & Phone_Mande_str.ToString
                    End If

                End If

            Catch ex As Exception
                lblActiveMobile.Content = "ثبت نشده"
            End Try
            ' From here the Catch branches reset the field to an empty or False default, so stale
            ' server values are cleared instead of kept.
            Try
                var_CompanyInf.nobatdehi_elambar = CStr(reader3.Item("nobatdehi_elambar"))
            Catch ex As Exception
                var_CompanyInf.nobatdehi_elambar = ""
            End Try
            Try
                var_CompanyInf.sendtoseebarname = reader3.Item("sendtoseebarname")
            Catch ex As Exception
            End Try
            Try
                var_CompanyInf.nobatdehiejbari = reader3.Item("nobatdehiejbari")
            Catch ex As Exception
            End Try
            ' ExpireOnAb from the server is stored in ExpireDateToMovadian. Any read failure
            ' stores an empty string rather than an encrypted value.
            Try
                var_CompanyInf.ExpireDateToMovadian = CodingWindows.Encrypt(CStr(reader3.Item("ExpireOnAb")), True)
            Catch ex As Exception
                var_CompanyInf.ExpireDateToMovadian = ""
            End Try
            Try
                var_CompanyInf.idmovadian = CodingWindows.Encrypt(CStr(reader3.Item("idmovadian")), True)
            Catch ex As Exception
                var_CompanyInf.idmovadian = ""
            End Try
            Try
                var_CompanyInf.passmovadian = CodingWindows.Encrypt(CStr(reader3.Item("passmovadian")), True)
            Catch ex As Exception
                var_CompanyInf.passmovadian = ""
            End Try
            ' Boolean flags are assigned late-bound from Object. A DBNull throws, and the Catch
            ' sets them to False.
            Try
                var_CompanyInf.elzampayer = reader3.Item("elzampayer")
            Catch ex As Exception
                var_CompanyInf.elzampayer = False
            End Try
            Try
                var_CompanyInf.elzamtahvilgirande = reader3.Item("elzamtahvilgirande")
            Catch ex As Exception
                var_CompanyInf.elzamtahvilgirande = False
            End Try

            Try
                var_CompanyInf.Pishok = reader3.Item("Pishok")
            Catch ex As Exception
                var_CompanyInf.Pishok = CBool(False)
            End Try
            Try
                var_CompanyInf.Elzamupdate = reader3.Item("Elzamupdate")
            Catch ex As Exception
                var_CompanyInf.Elzamupdate = CBool(False)
            End Try
            Try
                var_CompanyInf.haghsazmanok = reader3.Item("haghsazmanok")
            Catch ex As Exception
                var_CompanyInf.haghsazmanok = CBool(False)
            End Try

            ' The masiryab fields are stored as plain text, unlike the movadian credentials, and
            ' keep their old value on failure.
            Try
                var_CompanyInf.masiryab_ID = CStr(reader3.Item("masiryab_ID"))
            Catch ex As Exception
            End Try
            Try
                var_CompanyInf.masiryab_pass = CStr(reader3.Item("masiryab_pass"))
            Catch ex As Exception
            End Try
            Try
                var_CompanyInf.masiryab_url1 = CStr(reader3.Item("masiryab_url1"))
            Catch ex As Exception
            End Try
            Try
                var_CompanyInf.masiryab_url2 = CStr(reader3.Item("masiryab_url2"))
            Catch ex As Exception
            End Try
            Try
                var_CompanyInf.masiryab_Elzam = reader3.Item("masiryab_Elzam")
            Catch ex As Exception
            End Try
            Try
                var_CompanyInf.masiryab1or2 = CStr(reader3.Item("masiryab1or2"))
            Catch ex As Exception
            End Try
            Try
                var_CompanyInf.masiryabapikey = CStr(reader3.Item("masiryabapikey"))
            Catch ex As Exception
            End Try
            ' This is the last field of the users row. After it, every collected change is written
            ' in one SaveChanges.
            Try
                var_CompanyInf.UnicShenaseMaliyati = CodingWindows.Encrypt(CStr(reader3.Item("UnicShenaseMaliyati")), True)
            Catch ex As Exception
                var_CompanyInf.UnicShenaseMaliyati = ""
            End Try
            ' This saves both CompanyInf and ConfigApp changes. The connection is then closed, but
            ' reader3 is still only closed further down.
            db.SaveChanges()
            conObj.Close()
            ' The FullActive check happens after saving, so the refreshed licence data persists
            ' even when the app shuts down here.
            If Not var_ConfigApp.FullActive Then
                Dim msg_result4 = PersianMessageBox_Mhclass.Show("دوره پشتیبانی به پایان رسیده، برای تمدید به نماینده خود و یا شرکت نمونه‌افزار تماس خود را برقرار نمایید", "", MsgMhButton.OK, MsgMhIcon.Warn)
                System.Windows.Application.Current.Shutdown()
                Exit Sub
            End If
            ' Today's date is taken in the Persian calendar so that it can be compared as a
            ' yyyyMMdd integer with the activation date.
            Dim date_five_Login = New MD.PersianDateTime.PersianDateTime(Date.Now)
            ' When the activation date is strictly earlier than today, only an advisory message to
            ' check and update is shown.
            If Convert.ToInt32(mande_saat_str.Replace("/", "")) < Convert.ToInt32(date_five_Login.ToShortDateInt) Then
                Dim msg_result7 = PersianMessageBox_Mhclass.Show("لطفا برنامه را بررسی و بروزرسانی نمائید.", "", MsgMhButton.OK, MsgMhIcon.Information)
            End If
            ' Because of the less-than-or-equal test, the grid recalculation runs on the
            ' activation day itself and on every later day. Passing Nothing for the handler
            ' arguments relies on that handler not using them.
            If Convert.ToInt32(mande_saat_str.Replace("/", "")) <= Convert.ToInt32(date_five_Login.ToShortDateInt) Then
                Call btnDownGridCalculate_Click(Nothing, Nothing)
            End If

            reader3.Close()
            Try
                ' The difference of two yyyyMMdd numbers counts days only inside the same month.
                ' For example, day 20 minus day 12 gives 8, but going from the 28th to the 2nd of
                ' the next month gives 74. A value of 0 means today.
                Dim rozebaghimanderooz As Long = CLng(CDbl(mande_saat_str.Replace("/", "").Replace("-", "")) - date_five_Login.ToShortDateInt)
                ' The renewal banner appears only for a gap of 1 to 9. It replaces the web view,
                ' and the HTML below shows that number of remaining days.
                If rozebaghimanderooz < 10 And rozebaghimanderooz > 0 Then
                    etmamcharje.Visibility = Visibility.Visible
                    web.Visibility = Visibility.Hidden
                    Dim HtmlLogin As String = ""
                    HtmlLogin += "<!DOCTYPE html><html><head>"
                    HtmlLogin &= "<meta http-equiv='Content-Type' content='text/html; charset=utf-8'/>"
                    HtmlLogin &= "<title>فاکتور فروش خدمات فنی و نگهداری نمونه‌افزار</title>"
                    HtmlLogin &= "<style>"

                    HtmlLogin &= "table {width: 100%; font-weight: bold; font-size: 20px; color: #FFFFFF; /*text-shadow: 1px 1px 2px #FFFFFF;*/ }"
                    HtmlLogin &= "</style></head><body>"
                    HtmlLogin &= "<table width='277' height='70' border='0' align='center' cellpadding='5' cellspacing='10' >"
                    HtmlLogin &= "<tr> <td>"
                    HtmlLogin &= "<div style='color: #000000; text-shadow: 1px 1px 2px #FFFFFF;font-weight:bold; font-size: 20px; '>"
                    HtmlLogin &= "<p align='center' >"

                    HtmlLogin &= "زمان باقی‌مانده تا تمدید " & rozebaghimanderooz.ToString & " روز می باشد"
                    HtmlLogin &= "</p>"
                    HtmlLogin &= "</div></td> </tr></table>"
                    HtmlLogin &= "</body></html>"

                    ' The HTML string becomes the label's content as-is. How it is shown depends
                    ' on that control's content template.
                    lblzamanbaghimandecharje.Content = HtmlLogin

                End If
            Catch ex As Exception
            End Try
            ' These labels show the local values after the sync, so a failed server read still
            ' shows the previously saved name and code.
            lblCodeSazman.Content = var_CompanyInf.SazmanCode
            lblNameCompany.Content = var_CompanyInf.Name
            lblNoskhefeli.Content = thisDBversion
            Me.Title = "کالا - " & lblCodeSazman.Content & " - " & lblNameCompany.Content & " - " & "نسخه : " & lblNoskhefeli.Content
            ' The version label is replaced right after the title is built. The title keeps the
            ' version number, while the label shows either the disconnect notice or the connection
            ' type.
            If IsServerDisconnected Then
                lblNoskhefeli.Content = "ارتباط با سرور قطع می باشد**"
            Else
                lblNoskhefeli.Content = "نسخه فعلی : "
                lblNoskhefeli.Content += " " & IstypeSqlInternet
            End If
            ' Fixed offsets assume zero-padded yyyy/MM/dd. A shorter string such as a single-digit
            ' month throws, and the outer Catch skips every label below.
            Dim IntNobatYear As Integer = Convert.ToInt32(mande_saat_str.Substring(0, 4))
            Dim IntNobatMonth As Integer = Convert.ToInt32(mande_saat_str.Substring(5, 2))
            Dim IntNobatDay As Integer = Convert.ToInt32(mande_saat_str.Substring(8, 2))
            Dim pdate_five_nobat = New MD.PersianDateTime.PersianDateTime(IntNobatYear, IntNobatMonth, IntNobatDay)
            lblTedadServer.Content = var_ConfigApp.ServerNo
            lblTedadClient.Content = var_ConfigApp.ClientNo
            ' This shows the date five days before activation, computed in the Persian calendar so
            ' that month lengths are respected.
            lblHazineSemahe.Content = pdate_five_nobat.AddDays(-5).ToShortDateString
            ' Integer.Parse with "n0" formatting adds thousand separators. A value that is empty,
            ' fractional or outside Int32 throws and ends the method before the message view
            ' loads.
            lblBedehkari.Content = Integer.Parse(var_ConfigApp.Bedehkari.ToString).ToString("n0") & " ریال"
            lblBestankari.Content = Integer.Parse(var_ConfigApp.Bestankari.ToString).ToString("n0") & " ریال"
            lblGhabelPardakht.Content = Integer.Parse(var_ConfigApp.Mande_g_pardakht.ToString).ToString("n0") & " ریال"

            ' The server's bb_MessageThis, saved earlier into UnicMessage, is shown right-to-left
            ' in the web view. If UnicMessage is Nothing, ToString throws and the outer Catch
            ' hides it.
            web.NavigateToString("<html dir=rtl><body background='' STYLE='background-color: transparent' scroll='yes' bgcolor='#E6E6FA'>" & var_ConfigApp.UnicMessage.ToString & "<br><br><br></body></html>")

        Catch ex As Exception
        End Try
    End Sub

End Class
