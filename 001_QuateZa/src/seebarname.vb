Imports System.Windows
Imports MhclassLib

''' <summary>
''' seebarname has no fields or instance state. Its shared functions each open their own
''' SqlConnection, run one write against a SQL Server table and report success as a Boolean.
''' </summary>
Public Class seebarname




    ''' <summary>
    ''' Stores one record in seenafar. It first deletes the seenafar_DocPic rows whose idDoc equals
    ''' shomare, then inserts the row. It returns True once the insert runs without an exception. On
    ''' any uncaught error it shows the message in a dialog and returns False.
    ''' </summary>
    Public Shared Function insertDB(ByVal idreturn As String, ByVal shomare As String, ByVal shomarebarnameh As String, ByVal serialbarnameh As String, ByVal tarikhsodoor As String, ByVal codemellisend As String, ByVal codepostisend As String, ByVal codemelligir As String, ByVal codepostigir As String, ByVal hooshmandvasile As String, ByVal codemellidrv As String, ByVal rahgiribarnameh As String, ByVal ebtalsazman As Boolean, ByVal tokensubject As String, ByVal sazmancode As String, ByVal ipDBServer As String, ByVal JamArzeshKala As String, ByVal MablaghBime As String, ByVal HaghSazman As String, ByVal ArzeshafzoodeBime As String, ByVal MeghdarKomisiomKham As String, ByVal KolKeraye As String, ByVal namefamilDriver1 As String, ByVal NameBargir As String, ByVal PelakVasile As String, ByVal SerialVasile As String, ByVal CityPelakVasile As String, ByVal codeshahrmabda As String, ByVal esmshahrmabda As String, ByVal codeshahrmaghsad As String, ByVal esmshahrmaghsad As String, ByVal kalacode As String, ByVal esmkala As String, ByVal shabaDriver1 As String, ByVal banknameshabaDriver1 As String, ByVal kerayepaye As String, ByVal rahgirihavaleh As String) As Boolean


        Try
            If IsNothing(tokensubject) Then

                tokensubject = ""

            End If


            ' The server comes from ipDBServer and Windows authentication is used over the named
            ' pipes network library. A Nothing ipDBServer throws at ToString, which lands in the
            ' outer Catch.
            Dim conn As New SqlClient.SqlConnection("Data Source=" & ipDBServer.ToString & ";Network Library=DBNMPNTW;Integrated Security=True")
            ' The Boolean flag is stored as text: True becomes "ebtal" and False becomes "aprove".
            Dim ebtal As String = "aprove"
            If ebtalsazman = True Then
                ebtal = "ebtal"
            Else
                ebtal = "aprove"
            End If
            Dim codesazmankamel As String = ""
            Try
                ' Forces exactly seven characters. Shorter codes are left-padded with zeros, for
                ' example "1234" becomes "0001234". Longer codes keep their first seven
                ' characters, so "123456789" becomes "1234567". A Nothing sazmancode throws here,
                ' and the silent Catch leaves the value as "".
                codesazmankamel = sazmancode.ToString.PadLeft(7, "0"c).Substring(0, 7).ToString
            Catch ex As Exception
            End Try

            ' The delete has its own silent Try, so a failed delete does not stop the insert
            ' below.
            Try
                Dim stt As String = "Delete from seenafar_DocPic where idDoc=@idDoc"

                Dim sqlcom As New SqlClient.SqlCommand(stt, conn)
                sqlcom.Parameters.AddWithValue("@idDoc", If(shomare, ""))
                conn.Open()
                sqlcom.ExecuteNonQuery()
                conn.Close()


            Catch ex As Exception

            End Try


            ' Values are matched to columns by position, not by name. Adding or moving a column
            ' means changing both lists in step. The last value is the constant 'un-read' rather
            ' than a parameter, so the list holds 36 parameters for 37 columns.
            Dim sqlstr As String = "insert into seenafar (idDoc,shomareh,shomarebarnameh,serialbarnameh,tarikhsodoor,codemellisend,codepostisend,codemelligir,codepostigir,hooshmandvasile,codemellidrv1,rahgiribarname,ebtalsazman,id_subject,codesazman,jamarzeshkala,mablaghbimeh,haghsazman,arzeshafzodeh,meghdarkomisiom,kolkeraye,namefamildrv1,namebargir,pelakvasile,serialvasile,shahrpelak,codeshahrmabda,shahrmabda,codeshahrmaghsad,shahrmaghsad,codekala,esmkala,shabadrv1,banknameshabadrv1,kerayepaye,huzurbarname,rahgirihavaleh) values(@idreturn,@shomare,@shomarebarnameh,@serialbarnameh,@tarikhsodoor,@codemellisend,@codepostisend,@codemelligir,@codepostigir,@hooshmandvasile,@codemellidrv,@rahgiribarnameh,@ebtal,@tokensubject,@codesazmankamel,@JamArzeshKala,@MablaghBime,@HaghSazman,@ArzeshafzoodeBime,@MeghdarKomisiomKham,@KolKeraye,@namefamilDriver1,@NameBargir,@PelakVasile,@SerialVasile,@CityPelakVasile,@codeshahrmabda,@esmshahrmabda,@codeshahrmaghsad,@esmshahrmaghsad,@kalacode,@esmkala,@shabaDriver1,@banknameshabaDriver1,@kerayepaye,@rahgirihavaleh,'un-read')"
            Dim sqlcommand As New SqlClient.SqlCommand(sqlstr, conn)
            ' Each optional string is passed through If(x, ""), which sends an empty string to the
            ' database in place of Nothing.
            sqlcommand.Parameters.AddWithValue("@idreturn", If(idreturn, ""))
            sqlcommand.Parameters.AddWithValue("@shomare", If(shomare, ""))
            sqlcommand.Parameters.AddWithValue("@shomarebarnameh", If(shomarebarnameh, ""))
            sqlcommand.Parameters.AddWithValue("@serialbarnameh", If(serialbarnameh, ""))
            sqlcommand.Parameters.AddWithValue("@tarikhsodoor", If(tarikhsodoor, ""))
            sqlcommand.Parameters.AddWithValue("@codemellisend", If(codemellisend, ""))
            sqlcommand.Parameters.AddWithValue("@codepostisend", If(codepostisend, ""))
            sqlcommand.Parameters.AddWithValue("@codemelligir", If(codemelligir, ""))
            sqlcommand.Parameters.AddWithValue("@codepostigir", If(codepostigir, ""))
            sqlcommand.Parameters.AddWithValue("@hooshmandvasile", If(hooshmandvasile, ""))
            sqlcommand.Parameters.AddWithValue("@codemellidrv", If(codemellidrv, ""))
            sqlcommand.Parameters.AddWithValue("@rahgiribarnameh", If(rahgiribarnameh, ""))
            sqlcommand.Parameters.AddWithValue("@ebtal", ebtal)
            sqlcommand.Parameters.AddWithValue("@tokensubject", tokensubject)
            sqlcommand.Parameters.AddWithValue("@codesazmankamel", codesazmankamel)
            sqlcommand.Parameters.AddWithValue("@JamArzeshKala", If(JamArzeshKala, ""))
            sqlcommand.Parameters.AddWithValue("@MablaghBime", If(MablaghBime, ""))
            sqlcommand.Parameters.AddWithValue("@HaghSazman", If(HaghSazman, ""))
            sqlcommand.Parameters.AddWithValue("@ArzeshafzoodeBime", If(ArzeshafzoodeBime, ""))
            sqlcommand.Parameters.AddWithValue("@MeghdarKomisiomKham", If(MeghdarKomisiomKham, ""))
            sqlcommand.Parameters.AddWithValue("@KolKeraye", If(KolKeraye, ""))
            sqlcommand.Parameters.AddWithValue("@namefamilDriver1", If(namefamilDriver1, ""))
            sqlcommand.Parameters.AddWithValue("@NameBargir", If(NameBargir, ""))
            sqlcommand.Parameters.AddWithValue("@PelakVasile", If(PelakVasile, ""))
            sqlcommand.Parameters.AddWithValue("@SerialVasile", If(SerialVasile, ""))
            sqlcommand.Parameters.AddWithValue("@CityPelakVasile", If(CityPelakVasile, ""))
            sqlcommand.Parameters.AddWithValue("@codeshahrmabda", If(codeshahrmabda, ""))
            sqlcommand.Parameters.AddWithValue("@esmshahrmabda", If(esmshahrmabda, ""))
            sqlcommand.Parameters.AddWithValue("@codeshahrmaghsad", If(codeshahrmaghsad, ""))
            sqlcommand.Parameters.AddWithValue("@esmshahrmaghsad", If(esmshahrmaghsad, ""))
            sqlcommand.Parameters.AddWithValue("@kalacode", If(kalacode, ""))
            sqlcommand.Parameters.AddWithValue("@esmkala", If(esmkala, ""))
            sqlcommand.Parameters.AddWithValue("@shabaDriver1", If(shabaDriver1, ""))
            sqlcommand.Parameters.AddWithValue("@banknameshabaDriver1", If(banknameshabaDriver1, ""))
            sqlcommand.Parameters.AddWithValue("@kerayepaye", If(kerayepaye, ""))
            sqlcommand.Parameters.AddWithValue("@rahgirihavaleh", If(rahgirihavaleh, ""))
            conn.Open()
            Dim ger As Integer = sqlcommand.ExecuteNonQuery
            conn.Close()
            Return True

        Catch ex As Exception
            ' The message box result is not used. The user only sees ex.Message with an OK button
            ' and an error icon, and the caller learns of the failure from the False return.
            Dim _res As MessageBoxResult = PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)

            Return False

        End Try

    End Function
    ''' <summary>
    ''' Runs "Update seenafar set " followed by s and one closing single quote. The caller must
    ''' supply the SET list and WHERE clause, ending in a string literal without its final quote.
    ''' For example, s = "x='1' where idDoc='5" produces "Update seenafar set x='1' where
    ''' idDoc='5'". Returns True when the command runs without an exception.
    ''' </summary>
    Public Shared Function UpdateDB(ByVal s As String, ByVal ipDBServer As String) As Boolean

        Try
            Dim conn As New SqlClient.SqlConnection("Data Source=" & ipDBServer & ";Network Library=DBNMPNTW;Integrated Security=True")
            Dim sqlcom As String = "Update seenafar set " & s & "'"
            Dim sqlcommand As New SqlClient.SqlCommand(sqlcom, conn)
            conn.Open()
            If sqlcommand.ExecuteScalar = 0 Then


            End If

            conn.Close()
            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function
    ''' <summary>
    ''' Inserts one row into nazaresanji_sazmanha from four string values. Unlike the other
    ''' functions, it takes a complete connection string in config instead of a server address. It
    ''' returns True when the insert runs without an exception and returns False silently on any
    ''' error.
    ''' </summary>
    Public Shared Function insert_nazarsanji(ByVal config As String, ByVal codesazman As String, ByVal companyname As String, entekhab As String, fieldentekhab As String) As Boolean
        Try

            Dim conn As New SqlClient.SqlConnection(config)
            Dim sqlcom As String = "insert into nazaresanji_sazmanha (codesazman,companyname,entekhab,field) values(@codesazman,@companyname,@entekhab,@field)"
            Dim sqlcommand As New SqlClient.SqlCommand(sqlcom, conn)
            ' These values are bound as given, without the If(x, "") substitution used in
            ' insertDB.
            sqlcommand.Parameters.AddWithValue("@codesazman", codesazman)
            sqlcommand.Parameters.AddWithValue("@companyname", companyname)
            sqlcommand.Parameters.AddWithValue("@entekhab", entekhab)
            sqlcommand.Parameters.AddWithValue("@field", fieldentekhab)
            conn.Open()
            Dim shart As Integer = sqlcommand.ExecuteNonQuery
            conn.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
