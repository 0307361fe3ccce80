' Looks up the certificates named in the first ConfigApp row's TokenSerial setting in the current
' user's personal certificate store, and reports on them: expiry checks, subject text, a
' ten-character slice of the subject, and a CMS signature of a string. Every method repeats the
' same search. It splits the setting on semicolons, strips whitespace from each entry and
' uppercases it, finds certificates by thumbprint without requiring validity, and acts on the
' first entry that matches. A miss on the last entry gives a fixed sentinel string, while earlier
' misses just move on. Outer Catch blocks turn any failure, including a missing ConfigApp row,
' into a plain string result.
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.RegularExpressions


Imports MhclassLib

Public Class Token
    ''' <summary>
    ''' Shared by all Token instances, so every call reads configuration through this one entity
    ''' context; only the first ConfigApp row is used.
    ''' </summary>
    Public Shared db As New QuateZaEntities

    ''' <summary>
    ''' Returns a Persian not-registered message when no configured thumbprint matches and "Error"
    ''' on any unexpected exception. Otherwise the type decides: "ExpDate" gives "Expired" or the
    ''' Persian-calendar expiry date, and "DaysAlarm" gives a warning text or an empty string.
    ''' </summary>
    Public Function DateValid(type As String) As String
        Try
            Dim TokenMsg As String = ""
            Dim ssc As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            ssc.Open(OpenFlags.ReadOnly)
            Dim CF As ConfigApp = db.ConfigApp.FirstOrDefault
            Dim TokenSerial As String = CF.TokenSerial
            ' RemoveEmptyEntries makes "AB;;CD;" yield two entries. An empty setting yields none,
            ' so the loop is skipped and the function ends without an explicit Return, giving
            ' Nothing.
            Dim Serial() As String = TokenSerial.Split(";".ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
            Dim i1 As Int32 = 0
            For Each Item In Serial
                i1 += 1
                Dim tmp = Item
                ' Removing all whitespace and uppercasing normalizes pasted thumbprints, e.g. "ab
                ' 12 cd" becomes "AB12CD".
                Dim tmp1 = Regex.Replace(tmp, "\s+", String.Empty).ToUpper()
                ' validOnly False means expired or untrusted certificates are still found, so the
                ' expiry checks below can see them.
                Dim cert As X509Certificate2Collection = ssc.Certificates.Find(X509FindType.FindByThumbprint, tmp1, False)
                If cert.Count = 0 Then
                    ' Only the last entry's miss ends the search; a miss on an earlier entry falls
                    ' through to the next one.
                    If i1 = Serial.Count Then
                        TokenMsg = "سامانه مودیان ثبت نشده است"
                        Return TokenMsg
                    End If
                Else

                    Dim dt1 As Date
                    ' When several certificates match, dt1 ends up holding the last one's expiry
                    ' date. Reset releases the certificate, which is why it comes only after
                    ' NotAfter is read.
                    For Each ess In cert
                        Try
                            dt1 = (ess.NotAfter.Date)
                            ess.Reset()
                        Catch exc As System.Security.Cryptography.CryptographicException
                            TokenMsg = "سامانه مودیان ثبت نشده است"
                            Return TokenMsg
                        End Try

                    Next
                    ssc.Close()
                    ' Any other type value returns nothing from this branch, and the loop
                    ' continues with the next entry.
                    If type = "ExpDate" Then
                        Dim dt As Date = Date.Now
                        ' NotAfter.Date is midnight at the start of the expiry day, so dif drops
                        ' to zero or below as soon as that midnight passes, and the certificate is
                        ' reported as expired for its whole last day.
                        Dim dif As Double = (dt1 - dt).TotalMinutes
                        If dif <= 0 Then
                            TokenMsg = "Expired"
                            Return TokenMsg
                        Else
                            ' Date.Parse receives dt1 converted to text by late-bound conversion
                            ' and parses it back before the Persian date formatting.
                            Return New Arash.PersianDate(Date.Parse(dt1)).ToString()
                        End If
                    ElseIf type = "DaysAlarm" Then
                        Dim dt As Date = Date.Now
                        Dim dif = dt1 - dt
                        Dim ds = New Arash.PersianDate(Date.Parse(dt1)).ToString()
                        ' TimeSpan.Days truncates. An expiry midnight 19 days 23 hours away gives
                        ' 19 and a warning, while 20 days 1 hour away gives 20 and an empty
                        ' string. Already-expired certificates give zero or negative days and
                        ' still produce the warning.
                        If dif.Days < 20 Then
                            Return "توکن شما در تاریخ " + ds.ToString() + " منقضی خواهد شد! " + " و " + dif.Days.ToString + " روز دیگر مانده است."
                        Else
                            Return ""
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Return "Error"
        End Try
    End Function

    ''' <summary>
    ''' Returns the matched certificate's subject reshaped for display. It shows a message box when
    ''' nothing matches and returns an empty string on a certificate or other error.
    ''' </summary>
    Public Function Show() As String
        Try
            Dim ssc As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            ssc.Open(OpenFlags.ReadOnly)
            Dim CF As ConfigApp = db.ConfigApp.FirstOrDefault
            Dim TokenSerial As String = CF.TokenSerial
            Dim strName As String
            Dim Serial() As String = TokenSerial.Split(";".ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
            Dim i1 As Int32 = 0
            For Each Item In Serial
                i1 += 1
                Dim tmp = Item
                Dim tmp1 = Regex.Replace(tmp, "\s+", String.Empty).ToUpper()
                Dim cert As X509Certificate2Collection = ssc.Certificates.Find(X509FindType.FindByThumbprint, tmp1, False)
                If cert.Count = 0 Then
                    If i1 = Serial.Count Then
                        PersianMessageBox_Mhclass.Show("گواهینامه با کد سریال" & vbCrLf & tmp & vbCrLf & "یافت نشد.")
                        Return "cert Not Found"
                    End If
                Else
                    For Each ess In cert
                        Try
                            strName = ess.Subject.ToString()
                            ess.Reset()
                        Catch exc As System.Security.Cryptography.CryptographicException
                            Dim Msg = PersianMessageBox_Mhclass.Show("خطا در گواهی انتخاب شده. گواهی دیگری انتخاب نمایید")
                            Return ""
                        End Try

                    Next
                    ssc.Close()
                    ' Strips the CN and SERIALNUMBER labels in several spacing variants and turns
                    ' commas into semicolons, e.g. "CN=Name, SERIALNUMBER=123" becomes "Name;
                    ' 123".
                    Return strName.Replace("CN=", "").Replace("SERIALNUMBER=", "").Replace("CN =", "").Replace("SERIALNUMBER =", "").Replace("SERIALNUMBER= ", "").Replace("serialNumber", "").Replace(",", ";")
                End If
            Next
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Signs s with the first certificate found for the first matching entry. The text goes through
    ''' PKTB.Crypto's UnicodeToBase64 and then CmsSign, and the result is returned as produced. A
    ''' missing certificate and a signing exception both return "cert Not Found", each after a
    ''' message box.
    ''' </summary>
    Function generatetoken(ByVal s As String) As String
        Try
            Dim ssc As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            ssc.Open(OpenFlags.ReadOnly)
            Dim CF As ConfigApp = db.ConfigApp.FirstOrDefault
            Dim TokenSerial As String = CF.TokenSerial
            Dim strName As String
            Dim Serial() As String = TokenSerial.Split(";".ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
            Dim i1 As Int32 = 0
            For Each Item In Serial
                i1 += 1
                Dim tmp = Item
                Dim tmp1 = Regex.Replace(tmp, "\s+", String.Empty).ToUpper()
                Dim cert As X509Certificate2Collection = ssc.Certificates.Find(X509FindType.FindByThumbprint, tmp1, False)
                If cert.Count = 0 Then
                    If i1 = Serial.Count Then
                        Dim Msg = PersianMessageBox_Mhclass.Show("گواهینامه با کد سریال" & vbCrLf & tmp & vbCrLf & "یافت نشد.")
                        Return "cert Not Found"
                    End If
                Else
                    Dim sn As New PKTB.Crypto()
                    Dim SignData = sn.CmsSign(sn.UnicodeToBase64(s), cert.Item(0), False)
Exit_Function:
                    ssc.Close()
                    Return SignData
                End If
            Next
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("مشکل در ایجاد امضای توکن. لطفا با تکنسین سیستم تماس حاصل فرمائید.")
            Return "cert Not Found"
        End Try

    End Function

    ''' <summary>
    ''' Returns ten characters cut from the last matched certificate's stripped subject. Like the
    ''' other methods, it returns "cert Not Found" on a miss, a Persian message on a certificate
    ''' error, and an empty string on other failures.
    ''' </summary>
    Public Function TokenInf() As String
        Try
            Dim ssc As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            ssc.Open(OpenFlags.ReadOnly)
            Dim CF As ConfigApp = db.ConfigApp.FirstOrDefault
            Dim TokenSerial As String = CF.TokenSerial
            Dim strName As String
            Dim k As String
            Dim Serial() As String = TokenSerial.Split(";".ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
            Dim i1 As Int32 = 0
            For Each Item In Serial
                i1 += 1
                Dim tmp = Item
                Dim tmp1 = Regex.Replace(tmp, "\s+", String.Empty).ToUpper()
                Dim cert As X509Certificate2Collection = ssc.Certificates.Find(X509FindType.FindByThumbprint, tmp1, False)
                If cert.Count = 0 Then
                    If i1 = Serial.Count Then
                        Return "cert Not Found"
                    End If
                Else
                    For Each ess In cert
                        Try
                            strName = ess.Subject.ToString()
                            ess.Reset()
                        Catch exc As System.Security.Cryptography.CryptographicException
                            Return "خطا در گواهی انتخاب شده. گواهی دیگری انتخاب نمایید"
                        End Try
                    Next
                    ssc.Close()
                    Try
                        strName = Strings.Replace(strName, "CN=", "").Replace("SERIALNUMBER=", "")
                        Dim Key1 As String = ";"
                        Dim Key = "SERIALNUMBER="
                        ' Because SERIALNUMBER= was already stripped on the line above, IndexOf
                        ' gives -1 whenever no other copy of the key remains. startIndex is then
                        ' 12, and the slice is the characters at positions 12 to 21. A subject
                        ' shorter than 22 characters makes Substring throw, which the Catch below
                        ' turns into the Persian error text.
                        Dim startIndex As Integer = strName.IndexOf(Key) + Key.Length
                        Dim stIndex As Integer = startIndex + 10
                        Dim s = strName.Substring(startIndex, stIndex - startIndex)
                        Return s
                    Catch ex As Exception
                        Return "خطا در گواهی انتخاب شده. گواهی دیگری انتخاب نمایید"
                    End Try
                End If
            Next
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs the same search as Show but returns the subject with only the exact CN= and
    ''' SERIALNUMBER= labels removed, leaving commas and other spacing variants in place.
    ''' </summary>
    Public Function SubjectRer() As String
        Try
            Dim ssc As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            ssc.Open(OpenFlags.ReadOnly)
            Dim CF As ConfigApp = db.ConfigApp.FirstOrDefault
            Dim TokenSerial As String = CF.TokenSerial
            Dim strName As String
            Dim k As String
            Dim Serial() As String = TokenSerial.Split(";".ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries)
            Dim i1 As Int32 = 0
            For Each Item In Serial
                i1 += 1
                Dim tmp = Item
                Dim tmp1 = Regex.Replace(tmp, "\s+", String.Empty).ToUpper()
                Dim cert As X509Certificate2Collection = ssc.Certificates.Find(X509FindType.FindByThumbprint, tmp1, False)
                If cert.Count = 0 Then
                    If i1 = Serial.Count Then
                        Return "cert Not Found"
                    End If
                Else
                    For Each ess In cert
                        Try
                            strName = ess.Subject.ToString()
                            ess.Reset()
                        Catch exc As System.Security.Cryptography.CryptographicException
                            Return "خطا در گواهی انتخاب شده. گواهی دیگری انتخاب نمایید"
                        End Try
                    Next
                    ssc.Close()
                    Try
                        ' Strings.Replace compares case-sensitively by default, so lowercase or
                        ' spaced label forms survive in the returned text.
                        strName = Strings.Replace(strName, "CN=", "").Replace("SERIALNUMBER=", "")
                        Return strName
                    Catch ex As Exception
                        Return "خطا در گواهی انتخاب شده. گواهی دیگری انتخاب نمایید"
                    End Try
                End If
            Next
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
