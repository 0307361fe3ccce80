' Keeps a single shared set of values as Shared fields of a structure nested in this partial
' window class, so other code can set and read them without passing an object.
Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    ''' <summary>
    ''' Every field is Shared, so a sendValuesKala instance holds no data of its own; all code reads
    ''' one common copy, and each new assignment overwrites the last.
    ''' </summary>
    Public Structure sendValuesKala
        Public Shared ID As String
        Public Shared KalaAsli As String
        Public Shared CodeKala As String
        Public Shared KalaFari As String
        Public Shared vazn As String
        ''' <summary>
        ''' Unlike the String fields, which start as Nothing, this starts as False until set.
        ''' </summary>
        Public Shared Nahai As Boolean
        Public Shared NameBasteBandi As String
        Public Shared CodeBasteBandi As String
        Public Shared TedadBaste As String
        Public Shared ArzeshKala As String
        Public Shared Mablaghbime As String
        Public Shared RadifBarbari As String
        Public Shared RadifSefareshKarkhane As String
        Public Shared IranCode As String
        Public Shared Tozihat As String
        ''' <summary>
        ''' Integer rather than String, so it reads as 0 until assigned.
        ''' </summary>
        Public Shared MeghdareTabieiLitr As Integer
        Public Shared VaznMakhsoos As String
        Public Shared ShomareHavaleKarkhane As String
        Public Shared RadifSefaresh As String
        Public Shared ShomareBaskool As String
        Public Shared TarikhBaskool As String
        Public Shared Vazn2 As String
        Public Shared namesefaresh As String
        Public Shared shakhssefaresh As String
        Public Shared ShomareFoolad As String
        Public Shared SahebOnlineName As String
        Public Shared ShomareDastoorPooyesh As String
        Public Shared ShomareHavalePooyesh As String
        Public Shared ContainerNumber As String
        Public Shared hscode As String
        ''' <summary>
        ''' Also Integer, defaulting to 0 when never set.
        ''' </summary>
        Public Shared ContainerCount As Integer
        Public Shared GrossWeight As String
        Public Shared ContainerType As String
        Public Shared ContainerID As String
    End Structure

End Class
