' Copies four source tables, reached through the shared conObj, into the Entity Framework context
' dbEntities, inserting or updating one entity per source row. Each C_ method selects every row of
' the table named in its field and buffers them with LoadTable. It then looks up a tracked entity
' by key, and either adds a new one or overwrites the existing one's properties, calling
' SaveChanges once per row. The methods share conObj and dbEntities, so conObj must be assigned
' before any call and must be closed when a call starts.
Imports System.Data.Entity
Imports System.Data.SqlClient

Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' One context for the window, shared by all four methods, so entities loaded or added in one
    ''' call stay tracked in later calls; each SaveChanges writes every pending change in this
    ''' context, not only the current row's.
    ''' </summary>
    Dim dbEntities As New QuateZaEntities
    ''' <summary>
    ''' Each of these four names is trimmed and placed as-is after FROM in its method's query.
    ''' </summary>
    Private ostanTable As String
    Private packageTable As String
    Private vasileNameTable As String
    Private barnameErrorTable As String
    ''' <summary>
    ''' Shared, so every MainWindow instance and every C_ method uses this single connection object.
    ''' </summary>
    Public Shared conObj As SqlConnection

    ''' <summary>
    ''' Opens the shared conObj, buffers the command's rows and closes conObj again, also when the
    ''' query or the load fails.
    ''' </summary>
    Private Shared Function LoadTable(command As SqlCommand) As DataTable
        Dim table As New DataTable
        conObj.Open()
        Try
            table.Load(command.ExecuteReader())
        Finally
            conObj.Close()
        End Try
        Return table
    End Function

    Public Sub C_Ostan()

        Dim QS As String
        QS = "SELECT * FROM " + Trim(ostanTable) + " "

        Dim ComObj As New SqlCommand(QS, conObj)
        ' Open throws if the shared connection is already open, so these methods must not
        ' overlap. LoadTable buffers every source row in memory, so no reader is held open while
        ' the SaveChanges calls below run.
        Dim tbl As DataTable = LoadTable(ComObj)
        ' With zero rows nothing is queried or saved and the method simply returns.
        If tbl.Rows.Count() >= 1 Then
            For Each Row As DataRow In tbl.Rows

                ' The key is read outside any Try, so a source table with fewer than four columns
                ' throws out of the whole method; a DBNull key becomes an empty string through
                ' ToString.
                Dim CodeRaw As String = Row(3).ToString()


                Dim tmp As Ostan

                ' FirstOrDefault gives Nothing when no entity has this code. Because each row is
                ' saved before the next lookup, duplicates resolve in order: if two source rows
                ' share code "X", the first inserts and the second finds that entity and
                ' overwrites it, so the later row wins.
                tmp = (From p In dbEntities.Ostan Where p.Code = CodeRaw).FirstOrDefault

                If IsNothing(tmp) Then


                    Dim NewItem As New Ostan

                    ' Each field has its own Try, so a failed read or conversion leaves only that
                    ' property at its default and the other fields are still copied. A row whose
                    ' code fails is skipped, as a row saved without it would never be matched.
                    Try
                        ' Continue For skips both Add and SaveChanges, so nothing of this row is
                        ' written.
                        NewItem.Code = Row.Item(3)
                    Catch ex As Exception
                        Continue For
                    End Try
                    Try
                        NewItem.Name = Row.Item(46583)
                    Catch ex As Exception

                    End Try
                    Try
                        NewItem.LastUpdate = Row.Item(164365)
                    Catch ex As Exception

                    End Try

                    dbEntities.Ostan.Add(NewItem)
                    ' Saving per row means an exception here leaves the loop with all earlier rows
                    ' already committed; the returned count is the number of entries written.
                    Dim w As Integer = dbEntities.SaveChanges()

                Else
                    Try
                        ' The entity was found by this same code, so this assignment normally
                        ' writes back an equal value.
                        tmp.Code = Row.Item(3)
                    Catch ex As Exception

                    End Try
                    Try
                        tmp.Name = Row.Item(46583)
                    Catch ex As Exception

                    End Try
                    Try
                        tmp.LastUpdate = Row.Item(164365)
                    Catch ex As Exception

                    End Try

                    ' Runs even when no property changed, in which case Entity Framework writes
                    ' nothing and the count is zero.
                    Dim w As Integer = dbEntities.SaveChanges()

                End If
            Next

        End If

    End Sub
    ''' <summary>
    ''' Same insert-or-update flow as C_Ostan, applied to Package entities, with ModifyDate in place
    ''' of LastUpdate.
    ''' </summary>
    Public Sub C_Package()

        Dim QS As String
        QS = "SELECT * FROM " + Trim(packageTable) + " "

        Dim ComObj As New SqlCommand(QS, conObj)
        Dim tbl As DataTable = LoadTable(ComObj)
        If tbl.Rows.Count() >= 1 Then
            For Each Row As DataRow In tbl.Rows

                Dim CodeRaw As String = Row(3).ToString()


                Dim tmp As Package

                ' The lookup compares the string form of source column 3 with Package.Code.
                tmp = (From p In dbEntities.Package Where p.Code = CodeRaw).FirstOrDefault

                If IsNothing(tmp) Then


                    Dim NewItem As New Package

                    Try
                        NewItem.Code = Row.Item(3)
                    Catch ex As Exception
                        Continue For
                    End Try
                    Try
                        NewItem.name = Row.Item(46583)
                    Catch ex As Exception

                    End Try
                    Try
                        NewItem.ModifyDate = Row.Item(163685)
                    Catch ex As Exception

                    End Try

                    dbEntities.Package.Add(NewItem)
                    Dim w As Integer = dbEntities.SaveChanges()

                Else
                    Try
                        tmp.Code = Row.Item(3)
                    Catch ex As Exception

                    End Try
                    Try
                        tmp.name = Row.Item(46583)
                    Catch ex As Exception

                    End Try

                    Try
                        tmp.ModifyDate = Row.Item(163685)
                    Catch ex As Exception

                    End Try

                    Dim w As Integer = dbEntities.SaveChanges()

                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Same flow, but VasileName entities are keyed by Id rather than Code, and the key and name
    ''' come from other column positions.
    ''' </summary>
    Public Sub C_VasileName()

        Dim QS As String
        QS = "SELECT * FROM " + Trim(vasileNameTable) + " "

        Dim ComObj As New SqlCommand(QS, conObj)
        Dim tbl As DataTable = LoadTable(ComObj)
        If tbl.Rows.Count() >= 1 Then
            For Each Row As DataRow In tbl.Rows

                Dim Codeconcat As String = Row(8365).ToString()


                Dim tmp As VasileName

                ' Lookup uses the same source column that is later written to Id, so a found
                ' entity keeps its key.
                tmp = (From p In dbEntities.VasileName Where p.Id = Codeconcat).FirstOrDefault

                If IsNothing(tmp) Then

                    Dim NewItem As New VasileName


                    Try
                        NewItem.Id = Row.Item(8365)
                    Catch ex As Exception
                        Continue For
                    End Try
                    Try
                        NewItem.name = Row.Item(1250)
                    Catch ex As Exception

                    End Try
                    Try
                        NewItem.ModifyDate = Row.Item(163685)
                    Catch ex As Exception

                    End Try

                    dbEntities.VasileName.Add(NewItem)
                    Dim w As Integer = dbEntities.SaveChanges()

                Else

                    Try
                        tmp.Id = Row.Item(8365)
                    Catch ex As Exception

                    End Try
                    Try
                        tmp.name = Row.Item(1250)
                    Catch ex As Exception

                    End Try

                    Try
                        tmp.ModifyDate = Row.Item(163685)
                    Catch ex As Exception

                    End Try

                    Dim w As Integer = dbEntities.SaveChanges()

                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Unlike the other three, this reads source columns by name, and the source column Code is
    ''' stored as ErrorCode while ID is the match key.
    ''' </summary>
    Public Sub C_Khataha()

        Dim QS As String
        QS = "SELECT * FROM " + Trim(barnameErrorTable) + " "

        Dim ComObj As New SqlCommand(QS, conObj)
        Dim tbl As DataTable = LoadTable(ComObj)
        If tbl.Rows.Count() >= 1 Then
            For Each Row As DataRow In tbl.Rows

                ' A named lookup outside any Try: if the source has no ID column, the DataRow
                ' indexer throws and the whole method stops before any row is saved.
                Dim IDraaaw As String = Row("ID").ToString()


                Dim tmp As BarnameError

                tmp = (From p In dbEntities.BarnameError Where p.ID = IDraaaw).FirstOrDefault

                If IsNothing(tmp) Then

                    Dim NewItem As New BarnameError
                    Try
                        NewItem.ID = Row.Item("ID")
                    Catch ex As Exception
                        Continue For
                    End Try
                    Try
                        NewItem.ErrorCode = Row.Item("Code")
                    Catch ex As Exception

                    End Try
                    Try
                        NewItem.ErrorMatn = Row.Item("ErrorMatn")
                    Catch ex As Exception

                    End Try
                    Try
                        NewItem.ErrorPasokh = Row.Item("ErrorPasokh")
                    Catch ex As Exception

                    End Try
                    Try
                        NewItem.modifydate = Row.Item("modifydate")
                    Catch ex As Exception

                    End Try

                    dbEntities.BarnameError.Add(NewItem)
                    Dim w As Integer = dbEntities.SaveChanges()

                Else
                    Try
                        ' Rewrites the key with the value it was matched on.
                        tmp.ID = Row.Item("ID")
                    Catch ex As Exception

                    End Try
                    Try
                        tmp.ErrorCode = Row.Item("Code")
                    Catch ex As Exception

                    End Try
                    Try
                        tmp.ErrorMatn = Row.Item("ErrorMatn")
                    Catch ex As Exception

                    End Try

                    Try
                        tmp.ErrorPasokh = Row.Item("ErrorPasokh")
                    Catch ex As Exception

                    End Try
                    Try
                        tmp.modifydate = Row.Item("modifydate")
                    Catch ex As Exception

                    End Try
                    ' As above, each updated row is committed before the next source row is looked
                    ' up.
                    Dim w As Integer = dbEntities.SaveChanges()

                End If
            Next

        End If

    End Sub
End Class
