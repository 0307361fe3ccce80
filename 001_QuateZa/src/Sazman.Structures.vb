' Declares two value-type records, Str_Navgan and Str_Driver, nested in Sazman. Each has
' twenty-nine public String fields and no behaviour. Dates, codes, phone numbers and statuses are
' all held as text, so nothing here parses or checks them. Because they are Structures, assigning
' one to another variable copies every field. An unset field stays Nothing rather than an empty
' string.
Imports System.ServiceModel
Imports QuateZa.SazmanService

Partial Public Class Sazman
    ''' <summary>
    ''' Twenty-nine fields, including VIN, ShomarePelak and MobileMalek. Every field is a String, so
    ''' code that fills or reads this record decides any format. The code that assigns to these
    ''' fields determines what the names mean.
    ''' </summary>
    Public Structure Str_Navgan
        Public CartHooshmand As String
        Public VasileName As String
        Public vasilenamecode As String
        Public TarikhsodoorKart As String
        Public ShomarePelak As String
        Public ShomareSerial As String
        Public MahalShomareGozari As String
        Public codeMahalShomareGozari As String
        Public SalSakht As String
        Public TarikhSodoorKartMoayene As String
        Public TarikhEtebarMoayene As String
        Public ShahrSodoorMoayene As String
        Public ShomareSerialMoayene As String
        Public ShomareBime As String
        Public EtebarBime As String
        Public MobileMalek As String
        Public VIN As String
        Public CodeEkhtesasi As String
        Public ColorNavgan As String
        Public TozihatEnzebati As String
        Public AkharinEstelam As String
        ''' <summary>
        ''' Status is free text, so comparisons on it depend on the exact strings the filling code
        ''' writes.
        ''' </summary>
        Public Status As String
        Public Nove_bargir As String
        Public Nove_bargir_id As String
        Public NoveKeshande As String
        Public novepelak As String
        Public novegavahiname As String
        Public YearType As String
        Public novenavgan As String
    End Structure
    ''' <summary>
    ''' Twenty-nine String fields, including CodeMelli, Address, Tel and several validity dates. As
    ''' a Structure, passing it ByVal gives the callee its own copy, so changes made there are not
    ''' seen by the caller.
    ''' </summary>
    Public Structure Str_Driver
        Public ShomareHooshmand As String
        Public CodeMelli As String
        Public ShomareParvande As String
        Public Name As String
        Public Family As String
        Public FatherName As String
        Public TarikhTavalod As String
        Public ShahrMahalTavalod As String
        Public CodeShahrMahalTavalod As String
        Public ShomareShenasname As String
        Public MahalSodoorShenasname As String
        Public ShahrMahalSokoonat As String
        Public Address As String
        Public Tel As String
        Public TypeDriver As String
        Public TypeGavahiname As String 'TypeGavahiname
        Public ShomareGavahiname As String 'ShomareGavahiname
        Public shahrsodoorgavahiname As String 'shahrsodoorgavahiname
        Public Codeshahrsodoorgavahiname As String 'Codeshahrsodoorgavahiname
        Public SodoorCartHooshmand As String
        Public PayanEtebarCartHooshmand As String
        Public CodeCartSalamat As String
        Public TarikhEtebarKartSalamat As String
        Public TarikhEtebarKartHooshmand As String
        Public ShomareBime As String
        Public bime As String
        Public EstelamVaziat As String
        ''' <summary>
        ''' Str_Driver keeps EstelamVaziat and Status as separate fields, and both are plain text.
        ''' </summary>
        Public Status As String
        Public shsh As String
    End Structure
End Class
