' Writes the print-layout settings shown in this window back to the database, into one of two
' SettingPrint rows keyed by EnumReport.Factor_Kala or EnumReport.Factor_Nafti. btn_Click picks
' the row from the Kala option and copies every checkbox and text box into the same-named property
' of that row. It then commits with db.SaveChanges and reports success or failure in a
' PersianMessageBox_Mhclass dialog. btn_Save_Click inserts the row for the current Kala choice,
' and it must run before btn_Click can succeed for a layout that has no row yet. Both methods
' commit through db, so any other pending changes held there are written at the same time.
Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports MhclassLib
Imports System.Data.Entity
Imports QuateZa.Class_All

Partial Public Class SettingPrint_form
    Inherits System.Windows.Window

#Region "btn kalahaye mokhtalef"
    ''' <summary>
    ''' Saves the current window state into the selected layout row. The copying follows a fixed
    ''' pattern: within each lettered group the properties come in blocks of five. The first of each
    ''' block (1, 6, 11, …) takes a checkbox's IsChecked, and the next four take text boxes' Text.
    ''' For example, V36 takes IsChecked and V37 to V40 take Text. The assignments change only the
    ''' in-memory row, and nothing reaches the database until SaveChanges near the end.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim sp As New SettingPrint
            ' IsChecked is a nullable Boolean, so an unchecked or indeterminate Kala box selects
            ' the fuel (nafti) row.
            If Kala.IsChecked = True Then
                ' The lambda is translated to a database query that compares the Id column with
                ' the enum value. FirstOrDefault returns the matching row, or Nothing when it is
                ' absent.
                sp = db.SettingPrint.Where(Function(x) x.Id = EnumReport.Factor_Kala).FirstOrDefault
            Else
                sp = db.SettingPrint.Where(Function(x) x.Id = EnumReport.Factor_Nafti).FirstOrDefault
            End If
            ' When no row matched, sp is Nothing and this first assignment throws a
            ' NullReferenceException. Control jumps to the Catch, so the window only shows the
            ' error dialog and nothing is written; btn_Save_Click adds the missing row.
            sp.O1 = O1.IsChecked
            ' Text is always a String. Where the target property is numeric, Visual Basic converts
            ' it implicitly, so an empty or non-numeric box throws at that line and also ends in
            ' the Catch without saving.
            sp.O2 = O2.Text
            sp.O3 = O3.Text
            sp.O4 = O4.Text
            sp.O5 = O5.Text
            sp.O6 = O6.IsChecked
            sp.O7 = O7.Text
            sp.O8 = O8.Text
            sp.O9 = O9.Text
            sp.O10 = O10.Text
            sp.O11 = O11.IsChecked
            sp.O12 = O12.Text
            sp.O13 = O13.Text
            sp.O14 = O14.Text
            sp.O15 = O15.Text
            sp.O16 = O16.IsChecked
            sp.O17 = O17.Text
            sp.O18 = O18.Text
            sp.O19 = O19.Text
            sp.O20 = O20.Text
            sp.O21 = O21.IsChecked
            sp.O22 = O22.Text
            sp.O23 = O23.Text
            sp.O24 = O24.Text
            sp.O25 = O25.Text
            ' F continues the same pattern up to 30, so F26 is its last checkbox and F27 to F30
            ' are its last text values.
            sp.F1 = F1.IsChecked
            sp.F2 = F2.Text
            sp.F3 = F3.Text
            sp.F4 = F4.Text
            sp.F5 = F5.Text
            sp.F6 = F6.IsChecked
            sp.F7 = F7.Text
            sp.F8 = F8.Text
            sp.F9 = F9.Text
            sp.F10 = F10.Text
            sp.F11 = F11.IsChecked
            sp.F12 = F12.Text
            sp.F13 = F13.Text
            sp.F14 = F14.Text
            sp.F15 = F15.Text
            sp.F16 = F16.IsChecked
            sp.F17 = F17.Text
            sp.F18 = F18.Text
            sp.F19 = F19.Text
            sp.F20 = F20.Text
            sp.F21 = F21.IsChecked
            sp.F22 = F22.Text
            sp.F23 = F23.Text
            sp.F24 = F24.Text
            sp.F25 = F25.Text
            sp.F26 = F26.IsChecked
            sp.F27 = F27.Text
            sp.F28 = F28.Text
            sp.F29 = F29.Text
            sp.F30 = F30.Text
            sp.G1 = G1.IsChecked
            sp.G2 = G2.Text
            sp.G3 = G3.Text
            sp.G4 = G4.Text
            sp.G5 = G5.Text
            sp.G6 = G6.IsChecked
            sp.G7 = G7.Text
            sp.G8 = G8.Text
            sp.G9 = G9.Text
            sp.G10 = G10.Text
            sp.G11 = G11.IsChecked
            sp.G12 = G12.Text
            sp.G13 = G13.Text
            sp.G14 = G14.Text
            sp.G15 = G15.Text
            sp.G16 = G16.IsChecked
            sp.G17 = G17.Text
            sp.G18 = G18.Text
            sp.G19 = G19.Text
            sp.G20 = G20.Text
            sp.G21 = G21.IsChecked
            sp.G22 = G22.Text
            sp.G23 = G23.Text
            sp.G24 = G24.Text
            sp.G25 = G25.Text
            sp.G26 = G26.IsChecked
            sp.G27 = G27.Text
            sp.G28 = G28.Text
            sp.G29 = G29.Text
            sp.G30 = G30.Text
            ' D and DD both run to 35, which is seven blocks of five. Adding a field to any group
            ' needs a matching named control in the window and a matching property on
            ' SettingPrint, or the assignment does not compile.
            sp.D1 = D1.IsChecked
            sp.D2 = D2.Text
            sp.D3 = D3.Text
            sp.D4 = D4.Text
            sp.D5 = D5.Text
            sp.D6 = D6.IsChecked
            sp.D7 = D7.Text
            sp.D8 = D8.Text
            sp.D9 = D9.Text
            sp.D10 = D10.Text
            sp.D11 = D11.IsChecked
            sp.D12 = D12.Text
            sp.D13 = D13.Text
            sp.D14 = D14.Text
            sp.D15 = D15.Text
            sp.D16 = D16.IsChecked
            sp.D17 = D17.Text
            sp.D18 = D18.Text
            sp.D19 = D19.Text
            sp.D20 = D20.Text
            sp.D21 = D21.IsChecked
            sp.D22 = D22.Text
            sp.D23 = D23.Text
            sp.D24 = D24.Text
            sp.D25 = D25.Text
            sp.D26 = D26.IsChecked
            sp.D27 = D27.Text
            sp.D28 = D28.Text
            sp.D29 = D29.Text
            sp.D30 = D30.Text
            sp.D31 = D31.IsChecked
            sp.D32 = D32.Text
            sp.D33 = D33.Text
            sp.D34 = D34.Text
            sp.D35 = D35.Text
            sp.DD1 = DD1.IsChecked
            sp.DD2 = DD2.Text
            sp.DD3 = DD3.Text
            sp.DD4 = DD4.Text
            sp.DD5 = DD5.Text
            sp.DD6 = DD6.IsChecked
            sp.DD7 = DD7.Text
            sp.DD8 = DD8.Text
            sp.DD9 = DD9.Text
            sp.DD10 = DD10.Text
            sp.DD11 = DD11.IsChecked
            sp.DD12 = DD12.Text
            sp.DD13 = DD13.Text
            sp.DD14 = DD14.Text
            sp.DD15 = DD15.Text
            sp.DD16 = DD16.IsChecked
            sp.DD17 = DD17.Text
            sp.DD18 = DD18.Text
            sp.DD19 = DD19.Text
            sp.DD20 = DD20.Text
            sp.DD21 = DD21.IsChecked
            sp.DD22 = DD22.Text
            sp.DD23 = DD23.Text
            sp.DD24 = DD24.Text
            sp.DD25 = DD25.Text
            sp.DD26 = DD26.IsChecked
            sp.DD27 = DD27.Text
            sp.DD28 = DD28.Text
            sp.DD29 = DD29.Text
            sp.DD30 = DD30.Text
            sp.DD31 = DD31.IsChecked
            sp.DD32 = DD32.Text
            sp.DD33 = DD33.Text
            sp.DD34 = DD34.Text
            sp.DD35 = DD35.Text
            sp.V1 = V1.IsChecked
            sp.V2 = V2.Text
            sp.V3 = V3.Text
            sp.V4 = V4.Text
            sp.V5 = V5.Text
            sp.V6 = V6.IsChecked
            sp.V7 = V7.Text
            sp.V8 = V8.Text
            sp.V9 = V9.Text
            sp.V10 = V10.Text
            sp.V11 = V11.IsChecked
            sp.V12 = V12.Text
            sp.V13 = V13.Text
            sp.V14 = V14.Text
            sp.V15 = V15.Text
            sp.V16 = V16.IsChecked
            sp.V17 = V17.Text
            sp.V18 = V18.Text
            sp.V19 = V19.Text
            sp.V20 = V20.Text
            sp.V21 = V21.IsChecked
            sp.V22 = V22.Text
            sp.V23 = V23.Text
            sp.V24 = V24.Text
            sp.V25 = V25.Text
            sp.V26 = V26.IsChecked
            sp.V27 = V27.Text
            sp.V28 = V28.Text
            sp.V29 = V29.Text
            sp.V30 = V30.Text
            sp.V31 = V31.IsChecked
            sp.V32 = V32.Text
            sp.V33 = V33.Text
            sp.V34 = V34.Text
            sp.V35 = V35.Text
            sp.V36 = V36.IsChecked
            sp.V37 = V37.Text
            sp.V38 = V38.Text
            sp.V39 = V39.Text
            sp.V40 = V40.Text
            ' Only K1 to K20 are copied unconditionally; the rest of group K depends on the
            ' layout, as below.
            sp.K1 = K1.IsChecked
            sp.K2 = K2.Text
            sp.K3 = K3.Text
            sp.K4 = K4.Text
            sp.K5 = K5.Text
            sp.K6 = K6.IsChecked
            sp.K7 = K7.Text
            sp.K8 = K8.Text
            sp.K9 = K9.Text
            sp.K10 = K10.Text
            sp.K11 = K11.IsChecked
            sp.K12 = K12.Text
            sp.K13 = K13.Text
            sp.K14 = K14.Text
            sp.K15 = K15.Text
            sp.K16 = K16.IsChecked
            sp.K17 = K17.Text
            sp.K18 = K18.Text
            sp.K19 = K19.Text
            sp.K20 = K20.Text
            ' K21–K35 come from the window only for the fuel layout. sp.Id matches the Kala
            ' choice above, because sp was loaded by that Id.
            If sp.Id = EnumReport.Factor_Nafti Then
                sp.K21 = K21.IsChecked
                sp.K22 = K22.Text
                sp.K23 = K23.Text
                sp.K24 = K24.Text
                sp.K25 = K25.Text
                sp.K26 = K26.IsChecked
                sp.K27 = K27.Text
                sp.K28 = K28.Text
                sp.K29 = K29.Text
                sp.K30 = K30.Text
                sp.K31 = K31.IsChecked
                sp.K32 = K32.Text
                sp.K33 = K33.Text
                sp.K34 = K34.Text
                sp.K35 = K35.Text
            Else
                ' For the goods layout these fields are always reset to False and 0, whatever
                ' K21–K35 show in the window. That way the row never keeps values from a
                ' detailed-goods edit.
                sp.K21 = False
                sp.K22 = 0
                sp.K23 = 0
                sp.K24 = 0
                sp.K25 = 0
                sp.K26 = False
                sp.K27 = 0
                sp.K28 = 0
                sp.K29 = 0
                sp.K30 = 0
                sp.K31 = False
                sp.K32 = 0
                sp.K33 = 0
                sp.K34 = 0
                sp.K35 = 0
            End If
            ' From here on, every group is again copied for both layouts alike, whichever row sp
            ' holds.
            sp.C1 = C1.IsChecked
            sp.C2 = C2.Text
            sp.C3 = C3.Text
            sp.C4 = C4.Text
            sp.C5 = C5.Text
            sp.C6 = C6.IsChecked
            sp.C7 = C7.Text
            sp.C8 = C8.Text
            sp.C9 = C9.Text
            sp.C10 = C10.Text
            ' M is the largest group, with 60 fields in twelve blocks. M56 is its last checkbox
            ' and M57 to M60 are its last text values.
            sp.M1 = M1.IsChecked
            sp.M2 = M2.Text
            sp.M3 = M3.Text
            sp.M4 = M4.Text
            sp.M5 = M5.Text
            sp.M6 = M6.IsChecked
            sp.M7 = M7.Text
            sp.M8 = M8.Text
            sp.M9 = M9.Text
            sp.M10 = M10.Text
            sp.M11 = M11.IsChecked
            sp.M12 = M12.Text
            sp.M13 = M13.Text
            sp.M14 = M14.Text
            sp.M15 = M15.Text
            sp.M16 = M16.IsChecked
            sp.M17 = M17.Text
            sp.M18 = M18.Text
            sp.M19 = M19.Text
            sp.M20 = M20.Text
            sp.M21 = M21.IsChecked
            sp.M22 = M22.Text
            sp.M23 = M23.Text
            sp.M24 = M24.Text
            sp.M25 = M25.Text
            sp.M26 = M26.IsChecked
            sp.M27 = M27.Text
            sp.M28 = M28.Text
            sp.M29 = M29.Text
            sp.M30 = M30.Text
            sp.M31 = M31.IsChecked
            sp.M32 = M32.Text
            sp.M33 = M33.Text
            sp.M34 = M34.Text
            sp.M35 = M35.Text
            sp.M36 = M36.IsChecked
            sp.M37 = M37.Text
            sp.M38 = M38.Text
            sp.M39 = M39.Text
            sp.M40 = M40.Text
            sp.M41 = M41.IsChecked
            sp.M42 = M42.Text
            sp.M43 = M43.Text
            sp.M44 = M44.Text
            sp.M45 = M45.Text
            sp.M46 = M46.IsChecked
            sp.M47 = M47.Text
            sp.M48 = M48.Text
            sp.M49 = M49.Text
            sp.M50 = M50.Text
            sp.M51 = M51.IsChecked
            sp.M52 = M52.Text
            sp.M53 = M53.Text
            sp.M54 = M54.Text
            sp.M55 = M55.Text
            sp.M56 = M56.IsChecked
            sp.M57 = M57.Text
            sp.M58 = M58.Text
            sp.M59 = M59.Text
            sp.M60 = M60.Text
            sp.B1 = B1.IsChecked
            sp.B2 = B2.Text
            sp.B3 = B3.Text
            sp.B4 = B4.Text
            sp.B5 = B5.Text
            sp.B6 = B6.IsChecked
            sp.B7 = B7.Text
            sp.B8 = B8.Text
            sp.B9 = B9.Text
            sp.B10 = B10.Text
            sp.B11 = B11.IsChecked
            sp.B12 = B12.Text
            sp.B13 = B13.Text
            sp.B14 = B14.Text
            sp.B15 = B15.Text
            sp.B16 = B16.IsChecked
            sp.B17 = B17.Text
            sp.B18 = B18.Text
            sp.B19 = B19.Text
            sp.B20 = B20.Text
            ' S has fifteen fields in three blocks, so S11 is its last checkbox.
            sp.S1 = S1.IsChecked
            sp.S2 = S2.Text
            sp.S3 = S3.Text
            sp.S4 = S4.Text
            sp.S5 = S5.Text
            sp.S6 = S6.IsChecked
            sp.S7 = S7.Text
            sp.S8 = S8.Text
            sp.S9 = S9.Text
            sp.S10 = S10.Text
            sp.S11 = S11.IsChecked
            sp.S12 = S12.Text
            sp.S13 = S13.Text
            sp.S14 = S14.Text
            sp.S15 = S15.Text
            ' T runs to 40 like V, in eight blocks, with T36 as the last checkbox.
            sp.T1 = T1.IsChecked
            sp.T2 = T2.Text
            sp.T3 = T3.Text
            sp.T4 = T4.Text
            sp.T5 = T5.Text
            sp.T6 = T6.IsChecked
            sp.T7 = T7.Text
            sp.T8 = T8.Text
            sp.T9 = T9.Text
            sp.T10 = T10.Text
            sp.T11 = T11.IsChecked
            sp.T12 = T12.Text
            sp.T13 = T13.Text
            sp.T14 = T14.Text
            sp.T15 = T15.Text
            sp.T16 = T16.IsChecked
            sp.T17 = T17.Text
            sp.T18 = T18.Text
            sp.T19 = T19.Text
            sp.T20 = T20.Text
            sp.T21 = T21.IsChecked
            sp.T22 = T22.Text
            sp.T23 = T23.Text
            sp.T24 = T24.Text
            sp.T25 = T25.Text
            sp.T26 = T26.IsChecked
            sp.T27 = T27.Text
            sp.T28 = T28.Text
            sp.T29 = T29.Text
            sp.T30 = T30.Text
            sp.T31 = T31.IsChecked
            sp.T32 = T32.Text
            sp.T33 = T33.Text
            sp.T34 = T34.Text
            sp.T35 = T35.Text
            sp.T36 = T36.IsChecked
            sp.T37 = T37.Text
            sp.T38 = T38.Text
            sp.T39 = T39.Text
            sp.T40 = T40.Text
            ' BB and E each hold a single block of five: one checkbox, then four text values.
            sp.BB1 = BB1.IsChecked
            sp.BB2 = BB2.Text
            sp.BB3 = BB3.Text
            sp.BB4 = BB4.Text
            sp.BB5 = BB5.Text
            sp.E1 = E1.IsChecked
            sp.E2 = E2.Text
            sp.E3 = E3.Text
            sp.E4 = E4.Text
            sp.E5 = E5.Text
            ' SaveChanges writes every change db is tracking, not only this row. If it throws,
            ' control goes to the Catch and the success dialog is not shown.
            Dim d = db.SaveChanges
            ' This line is reached only after SaveChanges has returned, so the dialog appears only
            ' for a completed write.
            Dim result = PersianMessageBox_Mhclass.Show("ذخیره سازی با موفقیت انجام شد !", "")

        Catch ex As Exception
            ' Every failure in the Try ends here, whether a missing row, a failed text conversion
            ' or a database error, and ex is not shown to the user. Values already assigned to sp
            ' before the failure stay on the row tracked by db. A later SaveChanges through the
            ' same db, from either button, would therefore write them.
            Dim result = PersianMessageBox_Mhclass.Show("خطا در ذخیره سازی رخ داده است !!!", "", , MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the SettingPrint row of the layout picked by the Kala option, for LoadC when that row
    ''' does not exist yet; its values are then set with btn or btnDefault.
    ''' </summary>
    Private Sub btn_Save_Click()
        ' If treats a Nothing IsChecked as False, so an indeterminate Kala box picks Factor_Nafti,
        ' the same row btn_Click would look up. Only Id is set here; the other columns keep
        ' SettingPrint's defaults until a save fills them.
        db.SettingPrint.Add(New SettingPrint With {.Id = If(Kala.IsChecked, EnumReport.Factor_Kala, EnumReport.Factor_Nafti)})
        ' This commits at once, so the next lookup by Id in btn_Click finds the row. There is no
        ' Try here, so an exception from SaveChanges reaches whoever called this method.
        db.SaveChanges()
    End Sub
#End Region
End Class
