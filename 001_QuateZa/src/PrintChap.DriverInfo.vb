' Provides PrintChap with two shared date-text helpers and two holders for print values.
' tarikhSplit puts slashes into a date string, and MiladiToShamsi formats a date. nobatdehiClass
' keeps one process-wide set of fields, while DriverINFOPrint groups driver fields in a value
' type.
Imports System.Data.SqlClient
Imports NobatClient.Classes
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report.Styles


Partial Public Class PrintChap

    ''' <summary>
    ''' Only an exact length of 8 is split, as 4+2+2 characters, so "14020315" gives "1402/03/15".
    ''' Any other length, including empty or Nothing (Len gives 0), comes back unchanged.
    ''' </summary>
    Public Shared Function tarikhSplit(text As String) As String
        If Len(text) = 8 Then
            Dim tarikhs(2) As String
            Dim t As String = text
            Dim c As String = ""
            ' Characters build up in c and are stored and cleared at indexes 3, 5 and 7.
            For i As Integer = 0 To 7
                c &= CStr(t(i))
                If i = 3 Then
                    tarikhs(0) = c
                    c = ""
                End If
                If i = 5 Then
                    tarikhs(1) = c
                    c = ""
                End If
                If i = 7 Then
                    tarikhs(2) = c
                    c = ""
                End If
            Next
            Return tarikhs(0) & "/" & tarikhs(1) & "/" & tarikhs(2)
        Else
            Return text
        End If
    End Function

    Public Shared Function MiladiToShamsi(Y As Object, M As Object, D As Object) As String

        Y = Convert.ToInt32(Y)
        M = Convert.ToInt32(M)
        D = Convert.ToInt32(D)
        Dim ps As Globalization.PersianCalendar = New Globalization.PersianCalendar()
        ' This constructor reads Y, M and D as a Persian calendar date, and dt's parts are
        ' Gregorian. For example, 1402,1,1 returns "2023/03/21". Out-of-range parts throw
        ' ArgumentOutOfRangeException.
        Dim dt As DateTime = New System.DateTime(CInt(Y), CInt(M), CInt(D), ps)
        ' Month and day are padded to two digits, but the year is not.
        Return dt.Year.ToString() & "/" & dt.Month.ToString().PadLeft(2, "0"c) & "/" & dt.Day.ToString().PadLeft(2, "0"c)
    End Function

    ''' <summary>
    ''' Every field is Shared, so each write replaces the value for every reader.
    ''' </summary>
    Public Class nobatdehiClass
        Public Shared shomaremojavez As String

        Public Shared tarikhmojavez As String

        Public Shared status As String

        Public Shared mabda As String

        Public Shared maghsad As String

        Public Shared kala As String

        Public Shared codemellidriver As String

        Public Shared namedriver As String

        Public Shared familydriver As String

        Public Shared hooshmandnavgan As String


        Public Shared tarikhbarnameh As String
        Public Shared shomarebarnameh As String

    End Class

    ''' <summary>
    ''' Being a Structure, each assignment copies all its fields.
    ''' </summary>
    Public Structure DriverINFOPrint
        Public txtcodehooshmand As String
        Public txtcodemeli As String
        Public txtname As String
        Public txtfamily As String
        Public txtfathername As String
        Public txttypedriver As String
        Public txtmahaltavalod As String
        Public shomaregavahiname As String
        Public txttypegavahiname As String
        Public citygavahiname As String
        Public shomaremobile As String
        Public etebarkarthooshmand As String
        Public etebarkartsalamat As String
        Public txtvaziat As String
        Public txtshsh As String
        Public codeshobebime As String
        Public shomarebime As String
    End Structure


End Class
