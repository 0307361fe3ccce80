' Stand-in for JntNum2Text.Num2Text (the JntNum2Text library, not served by any registry): writes a whole
' number in Persian words, as printed for amounts.
Imports System.Collections.Generic

Namespace JntNum2Text
    Public Class Num2Text
        Private Shared ReadOnly Ones As String() = {"", "یک", "دو", "سه", "چهار", "پنج", "شش", "هفت", "هشت", "نه"}
        Private Shared ReadOnly Teens As String() = {"ده", "یازده", "دوازده", "سیزده", "چهارده", "پانزده", "شانزده", "هفده", "هجده", "نوزده"}
        Private Shared ReadOnly Tens As String() = {"", "", "بیست", "سی", "چهل", "پنجاه", "شصت", "هفتاد", "هشتاد", "نود"}
        Private Shared ReadOnly Hundreds As String() = {"", "صد", "دویست", "سیصد", "چهارصد", "پانصد", "ششصد", "هفتصد", "هشتصد", "نهصد"}
        Private Shared ReadOnly Scales As String() = {"", "هزار", "میلیون", "میلیارد", "تریلیون", "کوادریلیون", "کوینتیلیون"}

        ''' <summary>The number in Persian words: 0 is "صفر", and 1250 is "یک هزار و دویست و پنجاه".</summary>
        Public Shared Function ToFarsi(number As Long) As String
            If number = 0 Then Return "صفر"
            Dim magnitude As ULong = If(number < 0, CULng(-(number + 1)) + 1UL, CULng(number))
            Dim groups As New List(Of String)
            Dim scale As Integer = 0
            While magnitude > 0
                Dim group As Integer = CInt(magnitude Mod 1000UL)
                If group > 0 Then groups.Insert(0, (ThreeDigits(group) & " " & Scales(scale)).Trim())
                magnitude \= 1000UL
                scale += 1
            End While
            Return If(number < 0, "منفی ", "") & String.Join(" و ", groups)
        End Function

        Private Shared Function ThreeDigits(value As Integer) As String
            Dim parts As New List(Of String)
            If value >= 100 Then parts.Add(Hundreds(value \ 100))
            Dim rest As Integer = value Mod 100
            If rest >= 10 AndAlso rest < 20 Then
                parts.Add(Teens(rest - 10))
            Else
                If rest >= 20 Then parts.Add(Tens(rest \ 10))
                If rest Mod 10 > 0 Then parts.Add(Ones(rest Mod 10))
            End If
            Return String.Join(" و ", parts)
        End Function
    End Class
End Namespace
