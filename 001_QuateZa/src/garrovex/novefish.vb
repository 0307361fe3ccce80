' Maps a card-type value to a fixed display label for WPF binding, and maps text back to a Boolean
' by comparing it with the parameter's first part.
Imports System.Windows.Data

Namespace garrovex
   Public Class novefish
       Implements IValueConverter
       ''' <summary>
       ''' The getter always returns Chr(0), whatever was assigned.
       ''' </summary>
       Public Property Separator As Char
           Get
               Return Chr(0)
           End Get
           Set(value As Char)
           End Set
       End Property

       Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
           ' Cases match on the enum member's name text.
           Dim p = value.CardTypeEnum().ToString
           Try
               Select Case p
                   Case "Cdex"
                       Return "كارت تخفيف"
                   Case "Cgif"
                       Return "چك كارت هديه"
                   Case "Cpars"
                       Return " جفت پارسيان "
                   Case "Csep"
                       Return "کارت سپه"
                   ' Unlisted names pass through unchanged.
                   Case Else
                       Return p.ToString
               End Select
           Catch ex As Exception
               Return ""
           End Try
       End Function

       Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
           Dim pp = CStr(parameter)
           Dim as1 = pp.Split(Separator)

           Dim val1 = as1(0)
           Dim val2 = as1(1)

           Dim s = CStr(value)

           ' True only when the text equals the part before the first Chr(0): parameter
           ' "A"+Chr(0)+"B" with value "A" gives True.
           If s = val1 Then Return True

           Return False


       End Function

   End Class
End Namespace
