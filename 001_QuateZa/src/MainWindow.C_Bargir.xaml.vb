Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.ServiceModel.Syndication
Imports System.Web
Imports System.Web.Services
Imports System.Windows
Imports System.Windows.Resources
Imports System.Windows.Threading
Imports Enterprise
Imports Entities
Imports QuateZa.HaghNaghlDS
Imports QuateZa.MainWindow
Imports Microsoft
Imports Microsoft.Win32
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports NobatUIControls
Imports Stimulsoft.Base
Imports System.Data.Entity.Validation
Imports System.ServiceModel.Dispatcher
Imports Newtonsoft.Json
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports System.Linq.Expressions
Imports System.Threading.Thread
Imports Microsoft.Web.WebView2.Core
Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' One context is shared by C_Bargir and C_Cites for the window's lifetime, and the entities it
    ''' adds or loads stay tracked by it between calls.
    ''' </summary>
    Dim MCA As New QuateZaEntities

    ''' <summary>
    ''' C_Bargir reads this when it builds its query; Trim turns Nothing into an empty string and
    ''' drops surrounding spaces.
    ''' </summary>
    Private _Code_Bargir As String
    ''' <summary>
    ''' Plays the same role for the query in C_Cites.
    ''' </summary>
    Private _Code_Cities As String


    ''' <summary>
    ''' Copies rows from the conObj query into Bargir, matched by the IrTxt26 column: unknown codes
    ''' are inserted, and known ones are updated column by column.
    ''' </summary>
    Public Sub C_Bargir()
        Dim query As String = IrTxt10 & Trim(_Code_Bargir) & IrTxt8

        Dim sqlData1 As SqlCommand = New SqlCommand(query, conObj)
        ' conObj is the SqlConnection field, and it must be created before this runs.
        Dim dt As DataTable = LoadTable(sqlData1)

        ' With no rows, nothing is read or saved.
        If Convert.ToUInt32(dt.Rows.Count) < 1 Then

        Else
            For Each row As DataRow In dt.Rows

                ' The key is compared as text, so a DBNull code becomes an empty string here.
                Dim ceng = row(IrTxt26).ToString
                Dim Z = From w In MCA.Bargir Where w.Code = ceng Select w
                Dim x As Bargir = Z.FirstOrDefault

                If IsNothing(x) Then

                    Dim N As New Bargir
                    ' A code that cannot be assigned skips the row, so no record without a code is
                    ' added.
                    Try
                        N.Code = row(IrTxt26)
                    Catch ex As Exception
                        Continue For
                    End Try
                    ' Every other column is copied in its own Try, so a missing or unconvertible
                    ' value leaves that property at its default and the row is still inserted.
                    Try
                        N.name = row(IrTxt24)
                    Catch ex As Exception

                    End Try
                    Try
                        N.Mintonaj = row(IrTxt31)
                    Catch ex As Exception

                    End Try
                    Try
                        N.Maxtonaj = row(IrTxt32)
                    Catch ex As Exception

                    End Try
                    Try
                        N.OrfName = row(IrTxt33)
                    Catch ex As Exception

                    End Try
                    Try
                        N.OrfCode = row(IrTxt34)
                    Catch ex As Exception

                    End Try
                    Try
                        N.SD = row(IrTxt35)
                    Catch ex As Exception

                    End Try
                    Try
                        N.ModifyDate = row(IrTxt36)
                    Catch ex As Exception

                    End Try

                    MCA.Bargir.Add(N)
                    ' Saving after each insert means a repeated code later in the same result
                    ' finds this record and takes the update branch. An exception from SaveChanges
                    ' is not caught and stops the loop.
                    MCA.SaveChanges()
                Else

                    ' Code is not reassigned, and a column that fails to convert keeps its stored
                    ' value instead of being cleared.
                    Try
                        x.name = row(IrTxt24)
                    Catch ex As Exception

                    End Try
                    Try
                        x.Mintonaj = row(IrTxt31)
                    Catch ex As Exception

                    End Try
                    Try
                        x.Maxtonaj = row(IrTxt32)
                    Catch ex As Exception

                    End Try
                    Try
                        x.OrfName = row(IrTxt33)
                    Catch ex As Exception

                    End Try
                    Try
                        x.OrfCode = row(IrTxt34)
                    Catch ex As Exception

                    End Try
                    Try
                        x.SD = row(IrTxt35)
                    Catch ex As Exception

                    End Try
                    Try
                        x.ModifyDate = row(IrTxt36)
                    Catch ex As Exception

                    End Try

                    ' z1 holds the number of rows written, which is zero when nothing changed.
                    Dim z1 As Integer = MCA.SaveChanges()

                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Performs the same insert-or-update copy for Cities, keyed on the same IrTxt26 column, with
    ''' IrTxt11 starting its query.
    ''' </summary>
    Public Sub C_Cites()
        Dim query As String = IrTxt11 & Trim(_Code_Cities) & IrTxt8

        Dim sqlData1 As SqlCommand = New SqlCommand(query, conObj)
        Dim dt As DataTable = LoadTable(sqlData1)

        If Convert.ToUInt32(dt.Rows.Count) < 1 Then

        Else
            For Each row As DataRow In dt.Rows

                Dim ceng = row(IrTxt26).ToString
                ' Each lookup queries the database again, which already holds any city saved
                ' earlier in this loop.
                Dim Z = From w In MCA.Cities Where w.Code = ceng Select w
                Dim x As Cities = Z.FirstOrDefault

                If IsNothing(x) Then

                    Dim N As New Cities
                    Try
                        N.Code = row(IrTxt26)
                    Catch ex As Exception
                        ' As in C_Bargir, a row whose code cannot be assigned is skipped.
                        Continue For
                    End Try
                    Try
                        N.Name = row(IrTxt1)
                    Catch ex As Exception

                    End Try
                    Try
                        N.anbarcode = row(IrTxt13)
                    Catch ex As Exception

                    End Try
                    Try
                        N.comment = row(IrTxt12)
                    Catch ex As Exception

                    End Try
                    Try
                        N.ostancode = row(IrTxt14)
                    Catch ex As Exception

                    End Try
                    Try
                        N.ostanname = row(IrTxt15)
                    Catch ex As Exception

                    End Try
                    Try
                        N.Modifydate = row(IrTxt36)
                    Catch ex As Exception

                    End Try

                    MCA.Cities.Add(N)
                    Dim z1 As Integer = MCA.SaveChanges()
                Else

                    ' Existing cities keep their code, and each other column is overwritten only
                    ' when its value converts.
                    Try
                        x.Name = row(IrTxt1)
                    Catch ex As Exception

                    End Try
                    Try
                        x.anbarcode = row(IrTxt13)
                    Catch ex As Exception

                    End Try
                    Try
                        x.comment = row(IrTxt12)
                    Catch ex As Exception

                    End Try
                    Try
                        x.ostancode = row(IrTxt14)
                    Catch ex As Exception

                    End Try
                    Try
                        x.ostanname = row(IrTxt15)
                    Catch ex As Exception

                    End Try
                    Try
                        x.Modifydate = row(IrTxt36)
                    Catch ex As Exception

                    End Try

                    ' Each row is saved on its own, so a failure stops the loop with the earlier
                    ' rows already stored.
                    MCA.SaveChanges()

                End If

            Next
        End If
    End Sub


End Class
