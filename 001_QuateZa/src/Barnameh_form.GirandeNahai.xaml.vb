' For each row of Gridkala, finds the rows of GridGirande whose column 0 matches and copies their
' columns into the test_ fields and sendValuesGirande. For every match it builds a labelled
' summary, puts column 4 in the Tag of lblGirandeNahai and calls GirandeNahai_RowDoubleClick, so
' that handler sees the values just copied. After each Gridkala row, lblGirandeNahai shows the
' summary of that row's last match, or nothing if there was none. Rows are found through position
' counters: the loops walk ItemsSource, but the counters index Items, the grid's view.
Partial Public Class Barnameh_form
    Inherits System.Windows.Window

#Region "Variabels"
    Dim DatagridBarnameh As Object
    Dim DatagridBarnameh_Param As Object
    ''' <summary>
    ''' The test_ fields keep the last copied values after GirandeNahai returns. Each match
    ''' overwrites all fourteen of them, with an empty string for any column that failed.
    ''' </summary>
    Dim test_Name As String
    Dim test_Family As String
    Dim test_City As String
    Dim test_CodeCity As String
    Dim test_Address As String
    Dim test_CodePosti As String
    Dim test_CodeMelli As String
    Dim test_Tel As String
    Dim test_Mobile As String
    Dim test_CodeAnbar As String
    Dim test_SazmanName As String
    Dim test_SazmanFamily As String
    Dim test_SazmanAddress As String
    Dim test_Email As String
#End Region

    Public Sub GirandeNahai()

        ' Position of the current row in Gridkala.Items. The For Each variable itself is never
        ' read.
        Dim GirandeCount As Integer = 0
        Dim code As Integer

        Dim ZarbCount As String = ""


        For Each Girandes As DataRowView In Gridkala.ItemsSource

            ' Column 0 is converted to Integer. A value that cannot convert throws here, outside
            ' any Try, and ends the method.
            code = Gridkala.Items(GirandeCount)(0)

            ' Both values restart for every Gridkala row, so all of GridGirande is scanned once
            ' per row. Because Zarbe starts empty, the label is cleared when no row matches.
            Dim ZarbeCount As Integer = 0
            Dim Zarbe As String = ""
            For Each Zarb As DataRowView In GridGirande.ItemsSource

                ' The Object comparison is late-bound. Every matching row is handled, not only the
                ' first: with two matches the handler runs twice and the second row's text is
                ' kept.
                If GridGirande.Items(ZarbeCount)(0) = code Then
                    ' Each column has its own Try, so one failing column, such as a DBNull that
                    ' cannot become a String, leaves that field and its test_ value empty.
                    Try
                        test_Name = GridGirande.Items(ZarbeCount)(1)
                        sendValuesGirande.Name = test_Name

                    Catch ex As Exception
                        test_Name = ""
                        sendValuesGirande.Name = test_Name

                    End Try

                    Try
                        test_Family = GridGirande.Items(ZarbeCount)(2)
                        sendValuesGirande.Family = test_Family
                    Catch ex As Exception
                        test_Family = ""
                        sendValuesGirande.Family = test_Family

                    End Try

                    Try
                        test_City = GridGirande.Items(ZarbeCount)(3)
                        sendValuesGirande.City = test_City
                    Catch ex As Exception
                        test_City = ""
                        sendValuesGirande.City = test_City

                    End Try


                    Try
                        test_CodeCity = GridGirande.Items(ZarbeCount)(4)
                        sendValuesGirande.CodeCity = test_CodeCity
                    Catch ex As Exception
                        test_CodeCity = ""
                        sendValuesGirande.CodeCity = test_CodeCity

                    End Try


                    Try
                        ' Column 5 is never read. The address comes from column 6, and the
                        ' remaining fields take columns 7 to 15.
                        test_Address = GridGirande.Items(ZarbeCount)(6)
                        sendValuesGirande.Address = test_Address
                    Catch ex As Exception
                        test_Address = ""
                        sendValuesGirande.Address = test_Address

                    End Try

                    Try
                        test_CodePosti = GridGirande.Items(ZarbeCount)(7)
                        sendValuesGirande.CodePosti = test_CodePosti
                    Catch ex As Exception
                        test_CodePosti = ""
                        sendValuesGirande.CodePosti = test_CodePosti

                    End Try

                    Try
                        test_CodeMelli = GridGirande.Items(ZarbeCount)(8)
                        sendValuesGirande.CodeMelli = test_CodeMelli
                    Catch ex As Exception
                        test_CodeMelli = ""
                        sendValuesGirande.CodeMelli = test_CodeMelli

                    End Try

                    Try
                        test_Tel = GridGirande.Items(ZarbeCount)(9)
                        sendValuesGirande.Tel = test_Tel
                    Catch ex As Exception
                        test_Tel = ""
                        sendValuesGirande.Tel = test_Tel

                    End Try

                    Try
                        test_Mobile = GridGirande.Items(ZarbeCount)(10)
                        sendValuesGirande.Mobile = test_Mobile
                    Catch ex As Exception
                        test_Mobile = ""
                        sendValuesGirande.Mobile = test_Mobile

                    End Try

                    Try
                        test_CodeAnbar = GridGirande.Items(ZarbeCount)(11)
                        sendValuesGirande.CodeAnbar = test_CodeAnbar
                    Catch ex As Exception
                        test_CodeAnbar = ""
                        sendValuesGirande.CodeAnbar = test_CodeAnbar

                    End Try

                    Try
                        test_SazmanName = GridGirande.Items(ZarbeCount)(12)
                        sendValuesGirande.SazmanName = test_SazmanName
                    Catch ex As Exception
                        test_SazmanName = ""
                        sendValuesGirande.SazmanName = test_SazmanName

                    End Try

                    Try
                        test_SazmanFamily = GridGirande.Items(ZarbeCount)(13)
                        sendValuesGirande.SazmanFamily = test_SazmanFamily
                    Catch ex As Exception
                        test_SazmanFamily = ""
                        sendValuesGirande.SazmanFamily = test_SazmanFamily

                    End Try

                    Try
                        test_SazmanAddress = GridGirande.Items(ZarbeCount)(14)
                        sendValuesGirande.SazmanAddress = test_SazmanAddress
                    Catch ex As Exception
                        test_SazmanAddress = ""
                        sendValuesGirande.SazmanAddress = test_SazmanAddress

                    End Try

                    Try
                        test_Email = GridGirande.Items(ZarbeCount)(15)
                        sendValuesGirande.email = test_Email
                    Catch ex As Exception
                        test_Email = ""
                        sendValuesGirande.email = test_Email

                    End Try

                    ' A column that failed above shows as empty here.
                    Zarbe = " کد راننده : " & test_Name & " " & " نام راننده : " & test_Family & " " & " شهر : " & test_City & " " & " آدرس : " & test_Address & " " & " کد ملی : " & test_CodeMelli & " " & " کد پستی : " & test_CodePosti & " " & " تلفن : " & test_Tel & " " & " موبایل : " & test_Mobile

                    ' Tag takes column 4, the same value copied into CodeCity above.
                    Me.lblGirandeNahai.Tag = GridGirande.Items(ZarbeCount)(4)

                    ' Runs once per match, only after every field and the Tag have been set for
                    ' that row.
                    GirandeNahai_RowDoubleClick()

                End If

                ZarbeCount += 1
            Next

            ' For example, if Gridkala holds codes 5 then 7 and only one GridGirande row has code
            ' 7, the label is empty after code 5. After code 7 it shows that row's summary, and
            ' that text remains.
            lblGirandeNahai.Content = Zarbe
            ZarbCount = Zarbe


            ' Moves in step with the For Each, so Items(GirandeCount) stays on the current row.
            GirandeCount += 1
        Next

    End Sub

End Class
