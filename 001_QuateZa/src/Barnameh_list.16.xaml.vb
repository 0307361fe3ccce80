' Builds a Bime.Str_Bime from a stored Barnameh, its first Barnameh_Kala row, that row's newest
' Barnameh_Girande, the active TarifBime and the CompanyInf row, then sends it through Bime.Save.
' A returned tracking code is written back to the Barnameh and saved. The click handler passes the
' class's Ebtal fields to ebtalkon.
Option Strict Off
Imports System.Data.Entity
Imports System.Runtime.Remoting.Contexts
Imports System.Windows.Media.Animation
Imports System.Math
Imports System.Web
Imports Stimulsoft.Report
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report.Components
Imports MhclassLib.PersianMessageBox_Mhclass
Imports QuateZa.BimeBargGIris.ReturnMessage
Imports Newtonsoft.Json
Imports JntNum2Text
Imports MD.PersianDateTime
Imports BimeBargGIris

Partial Public Class Barnameh_list
    Private Async Function SabtBimeBarnameh(BarnamehSelected As Barnameh) As Task(Of String)
        Dim Barnameh_ = DbLorlator.Barnameh.Where(Function(b) b.ID = BarnamehSelected.ID).FirstOrDefault
        Try
            Dim BarnamehKala = DbLorlator.Barnameh_Kala.Where(Function(b) b.ParentID = Barnameh_.ID).FirstOrDefault
            ' Ordering by ID descending makes FirstOrDefault pick the receiver row with the
            ' highest ID.
            Dim Girande = DbLorlator.Barnameh_Girande.Where(Function(b) b.ParentID = BarnamehKala.ID).OrderByDescending(Function(b) b.ID).FirstOrDefault
            Dim StrBime As New Bime.Str_Bime
            ' If no active TarifBime exists, an empty error box is shown and the method goes on
            ' with ShGharardad left unset.
            Try
                Dim Tarif = DbLorlator.TarifBime.Where(Function(b) b.Vaziat = True).FirstOrDefault
                StrBime.ShGharardad = Tarif.ShomareGharardad.ToString()
            Catch ex As Exception
                Dim msgResult = MhclassLib.PersianMessageBox_Mhclass.Show("", "", MsgMhButton.OK, MsgMhIcon.Error)
            End Try
            Dim Company = DbLorlator.CompanyInf.Select(Function(b) b).FirstOrDefault
            StrBime.CodeDaftar = Company.SazmanCode.ToString()
            StrBime.SerialBarnameh = Barnameh_.SerialBarnameh
            StrBime.ShomareBarnameh = Barnameh_.ShomareBarnameh
            StrBime.TarikhSodoor = Barnameh_.TarikhSodoor
            ' Keeps the first five characters, so "14:30:15" becomes "14:30". A value shorter than
            ' five characters throws, and the outer Catch then returns "".
            StrBime.Saat = Barnameh_.saat.Substring(0, 5)
            StrBime.NoveMahmoole = BarnamehKala.KalaAsli
            StrBime.VasileHaml = Barnameh_.NameVasileKarkhane
            StrBime.NoveBasteBandi = BarnamehKala.NameBasteBandi
            StrBime.CitySend = Barnameh_.CitySend
            StrBime.CityGirandeh = Girande.City
            StrBime.ShomarePelak = Barnameh_.PelakVasile
            StrBime.SerialPelak = Barnameh_.SerialVasile
            StrBime.CityPelak = Barnameh_.CityPelakVasile
            ' Value throws on a null amount, which also ends in the outer Catch returning "".
            StrBime.ArzeshMahmoole = CStr(Barnameh_.JamArzeshKala.Value)
            StrBime.KerayeBar = CStr(Barnameh_.KerayePaye.Value)
            StrBime.HaghBimeDaryafti = CStr(Barnameh_.MablaghBime.Value)
            StrBime.NameDriver = Barnameh_.NameDriver1
            StrBime.OperatorBarnameh = Barnameh_.NameOperator
            ' Whichever branch runs replaces the NameOperator value assigned just above.
            If IsNothing(MainWindow.username) Or MainWindow.username = "" Then
                StrBime.OperatorBarnameh = ""
            Else
                StrBime.OperatorBarnameh = MainWindow.username.ToString()
            End If
            If Barnameh_.EbtalSystem Then
                StrBime.CodeEbtal = ""
            Else
                StrBime.CodeEbtal = ""
            End If
            ' Key carries the Barnameh ID as text.
            StrBime.Key = CStr(Barnameh_.ID)
            StrBime.SenderNAme = Barnameh_.NameSend
            StrBime.SenderAddress = Barnameh_.AddressSend
            StrBime.ReciveName = Girande.Name
            StrBime.ReciveAddress = Girande.Address
            Try
                ' The result is checked in order: Item2 first as a message, then Item1. Item3 is
                ' used only when Item1 is non-empty.
                Dim newMessage = Await Bime.Save(StrBime)
                If Not newMessage.Item2 = "" Then
                    Return "" & newMessage.Item2
                End If
                If Not newMessage.Item1 = "" Then

                    If Not newMessage.Item3 = "" Then
                        If Not newMessage.Item3 = "" Then

                            ' The code is stored before returning, so SaveChanges persists
                            ' CodeRahgiriBime for this Barnameh.
                            Barnameh_.CodeRahgiriBime = newMessage.Item3.ToString()
                            Dim b = DbLorlator.SaveChanges()
                            Return newMessage.Item3
                        End If
                    End If
                    Return newMessage.Item1

                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Any exception outside the inner Save block yields an empty string.
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' EbtalBarnamehID is converted to a string before being passed to ebtalkon.
    ''' </summary>
    Async Sub ebtal_barname1(sender As Object, e As RoutedEventArgs)
        Await ebtalkon(EbtalShenaseMeli, EbtalVazniName, CStr(EbtalBarnamehID), PasswordWebservice, EbtalShomarePelak, EbtalCityPelak)
    End Sub
End Class
