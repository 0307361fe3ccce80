Imports System.Data.Entity
Imports MhclassLib
Imports QuateZa.Class_All

Partial Public Class SettingPrint_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Fills every settings control on the window from the SettingPrint record whose Id equals
    ''' type. If anything fails during that load, it falls back to a first-run path: it shows a
    ''' warning, checks a report choice, calls btn_Save_Click and, when Kala is checked, loads the
    ''' Kala record again. Within each letter prefix, positions 1, 6, 11 and so on are check boxes
    ''' set through IsChecked, and the four positions after each one are text boxes set through
    ''' Text.
    ''' </summary>
    Protected Sub LoadC(type As String)

        ' The outer Try covers the lookup and every assignment, so a missing record and a failed
        ' conversion on any single field both end in the same Catch block below. Controls assigned
        ' before the failing line keep their new values, and the rest keep whatever they showed
        ' before.
        Try
            ' Stays Nothing when no row has a matching Id, because FirstOrDefault returns the
            ' default for a reference type instead of throwing.
            Dim objSetting As SettingPrint

            ' The lookup compares Id with type directly, so the value passed in must match the
            ' stored Id exactly. With no match, the first property read below raises a
            ' NullReferenceException and control jumps to the Catch block.
            objSetting = db.SettingPrint.FirstOrDefault(Function(a) a.Id = type)

            ' The O block has five groups of five: O1, O6, O11, O16 and O21 are check boxes, and
            ' the other twenty are text fields, each copied from the record property of the same
            ' name.
            O1.IsChecked = objSetting.O1
            O2.Text = objSetting.O2
            O3.Text = objSetting.O3
            O4.Text = objSetting.O4
            O5.Text = objSetting.O5

            O6.IsChecked = objSetting.O6
            O7.Text = objSetting.O7
            O8.Text = objSetting.O8
            O9.Text = objSetting.O9
            O10.Text = objSetting.O10

            O11.IsChecked = objSetting.O11
            O12.Text = objSetting.O12
            O13.Text = objSetting.O13
            O14.Text = objSetting.O14
            O15.Text = objSetting.O15

            O16.IsChecked = objSetting.O16
            O17.Text = objSetting.O17
            O18.Text = objSetting.O18
            O19.Text = objSetting.O19
            O20.Text = objSetting.O20

            O21.IsChecked = objSetting.O21
            O22.Text = objSetting.O22
            O23.Text = objSetting.O23
            O24.Text = objSetting.O24
            O25.Text = objSetting.O25

            ' F, G, D and DD repeat the same five-field pattern with more groups: F and G have six
            ' groups each (30 fields), and D and DD have seven each (35 fields). For example, F26
            ' is a check box because 26 minus 1 is 25, a multiple of five, while F27 to F30 are
            ' text.
            F1.IsChecked = objSetting.F1
            F2.Text = objSetting.F2
            F3.Text = objSetting.F3
            F4.Text = objSetting.F4
            F5.Text = objSetting.F5

            F6.IsChecked = objSetting.F6
            F7.Text = objSetting.F7
            F8.Text = objSetting.F8
            F9.Text = objSetting.F9
            F10.Text = objSetting.F10

            F11.IsChecked = objSetting.F11
            F12.Text = objSetting.F12
            F13.Text = objSetting.F13
            F14.Text = objSetting.F14
            F15.Text = objSetting.F15

            F16.IsChecked = objSetting.F16
            F17.Text = objSetting.F17
            F18.Text = objSetting.F18
            F19.Text = objSetting.F19
            F20.Text = objSetting.F20

            F21.IsChecked = objSetting.F21
            F22.Text = objSetting.F22
            F23.Text = objSetting.F23
            F24.Text = objSetting.F24
            F25.Text = objSetting.F25


            F26.IsChecked = objSetting.F26
            F27.Text = objSetting.F27
            F28.Text = objSetting.F28
            F29.Text = objSetting.F29
            F30.Text = objSetting.F30


            G1.IsChecked = objSetting.G1
            G2.Text = objSetting.G2
            G3.Text = objSetting.G3
            G4.Text = objSetting.G4
            G5.Text = objSetting.G5

            G6.IsChecked = objSetting.G6
            G7.Text = objSetting.G7
            G8.Text = objSetting.G8
            G9.Text = objSetting.G9
            G10.Text = objSetting.G10

            G11.IsChecked = objSetting.G11
            G12.Text = objSetting.G12
            G13.Text = objSetting.G13
            G14.Text = objSetting.G14
            G15.Text = objSetting.G15

            G16.IsChecked = objSetting.G16
            G17.Text = objSetting.G17
            G18.Text = objSetting.G18
            G19.Text = objSetting.G19
            G20.Text = objSetting.G20

            G21.IsChecked = objSetting.G21
            G22.Text = objSetting.G22
            G23.Text = objSetting.G23
            G24.Text = objSetting.G24
            G25.Text = objSetting.G25

            G26.IsChecked = objSetting.G26
            G27.Text = objSetting.G27
            G28.Text = objSetting.G28
            G29.Text = objSetting.G29
            G30.Text = objSetting.G30


            D1.IsChecked = objSetting.D1
            D2.Text = objSetting.D2
            D3.Text = objSetting.D3
            D4.Text = objSetting.D4
            D5.Text = objSetting.D5

            D6.IsChecked = objSetting.D6
            D7.Text = objSetting.D7
            D8.Text = objSetting.D8
            D9.Text = objSetting.D9
            D10.Text = objSetting.D10

            D11.IsChecked = objSetting.D11
            D12.Text = objSetting.D12
            D13.Text = objSetting.D13
            D14.Text = objSetting.D14
            D15.Text = objSetting.D15

            D16.IsChecked = objSetting.D16
            D17.Text = objSetting.D17
            D18.Text = objSetting.D18
            D19.Text = objSetting.D19
            D20.Text = objSetting.D20

            D21.IsChecked = objSetting.D21
            D22.Text = objSetting.D22
            D23.Text = objSetting.D23
            D24.Text = objSetting.D24
            D25.Text = objSetting.D25

            D26.IsChecked = objSetting.D26
            D27.Text = objSetting.D27
            D28.Text = objSetting.D28
            D29.Text = objSetting.D29
            D30.Text = objSetting.D30

            D31.IsChecked = objSetting.D31
            D32.Text = objSetting.D32
            D33.Text = objSetting.D33
            D34.Text = objSetting.D34
            D35.Text = objSetting.D35

            DD1.IsChecked = objSetting.DD1
            DD2.Text = objSetting.DD2
            DD3.Text = objSetting.DD3
            DD4.Text = objSetting.DD4
            DD5.Text = objSetting.DD5

            DD6.IsChecked = objSetting.DD6
            DD7.Text = objSetting.DD7
            DD8.Text = objSetting.DD8
            DD9.Text = objSetting.DD9
            DD10.Text = objSetting.DD10

            DD11.IsChecked = objSetting.DD11
            DD12.Text = objSetting.DD12
            DD13.Text = objSetting.DD13
            DD14.Text = objSetting.DD14
            DD15.Text = objSetting.DD15

            DD16.IsChecked = objSetting.DD16
            DD17.Text = objSetting.DD17
            DD18.Text = objSetting.DD18
            DD19.Text = objSetting.DD19
            DD20.Text = objSetting.DD20

            DD21.IsChecked = objSetting.DD21
            DD22.Text = objSetting.DD22
            DD23.Text = objSetting.DD23
            DD24.Text = objSetting.DD24
            DD25.Text = objSetting.DD25

            DD26.IsChecked = objSetting.DD26
            DD27.Text = objSetting.DD27
            DD28.Text = objSetting.DD28
            DD29.Text = objSetting.DD29
            DD30.Text = objSetting.DD30

            DD31.IsChecked = objSetting.DD31
            DD32.Text = objSetting.DD32
            DD33.Text = objSetting.DD33
            DD34.Text = objSetting.DD34
            DD35.Text = objSetting.DD35

            ' V runs to eight groups, 40 fields in all; V36 is the last check box, and V37 to V40
            ' are its text fields.
            V1.IsChecked = objSetting.V1
            V2.Text = objSetting.V2
            V3.Text = objSetting.V3
            V4.Text = objSetting.V4
            V5.Text = objSetting.V5

            V6.IsChecked = objSetting.V6
            V7.Text = objSetting.V7
            V8.Text = objSetting.V8
            V9.Text = objSetting.V9
            V10.Text = objSetting.V10

            V11.IsChecked = objSetting.V11
            V12.Text = objSetting.V12
            V13.Text = objSetting.V13
            V14.Text = objSetting.V14
            V15.Text = objSetting.V15

            V16.IsChecked = objSetting.V16
            V17.Text = objSetting.V17
            V18.Text = objSetting.V18
            V19.Text = objSetting.V19
            V20.Text = objSetting.V20

            V21.IsChecked = objSetting.V21
            V22.Text = objSetting.V22
            V23.Text = objSetting.V23
            V24.Text = objSetting.V24
            V25.Text = objSetting.V25

            V26.IsChecked = objSetting.V26
            V27.Text = objSetting.V27
            V28.Text = objSetting.V28
            V29.Text = objSetting.V29
            V30.Text = objSetting.V30

            V31.IsChecked = objSetting.V31
            V32.Text = objSetting.V32
            V33.Text = objSetting.V33
            V34.Text = objSetting.V34
            V35.Text = objSetting.V35

            V36.IsChecked = objSetting.V36
            V37.Text = objSetting.V37
            V38.Text = objSetting.V38
            V39.Text = objSetting.V39
            V40.Text = objSetting.V40


            ' K1 to K20 are loaded for every report type; only K21 to K35 depend on which type is
            ' being loaded.
            K1.IsChecked = objSetting.K1
            K2.Text = objSetting.K2
            K3.Text = objSetting.K3
            K4.Text = objSetting.K4
            K5.Text = objSetting.K5

            K6.IsChecked = objSetting.K6
            K7.Text = objSetting.K7
            K8.Text = objSetting.K8
            K9.Text = objSetting.K9
            K10.Text = objSetting.K10

            K11.IsChecked = objSetting.K11
            K12.Text = objSetting.K12
            K13.Text = objSetting.K13
            K14.Text = objSetting.K14
            K15.Text = objSetting.K15

            K16.IsChecked = objSetting.K16
            K17.Text = objSetting.K17
            K18.Text = objSetting.K18
            K19.Text = objSetting.K19
            K20.Text = objSetting.K20


            ' The record's K21 to K35 values are used only when type equals
            ' EnumReport.Factor_Nafti. Any other type takes the Else branch, so these fifteen
            ' controls never show values stored on a non-Nafti record.
            If type = EnumReport.Factor_Nafti Then
                K21.IsChecked = objSetting.K21
                K22.Text = objSetting.K22
                K23.Text = objSetting.K23
                K24.Text = objSetting.K24
                K25.Text = objSetting.K25

                K26.IsChecked = objSetting.K26
                K27.Text = objSetting.K27
                K28.Text = objSetting.K28
                K29.Text = objSetting.K29
                K30.Text = objSetting.K30

                K31.IsChecked = objSetting.K31
                K32.Text = objSetting.K32
                K33.Text = objSetting.K33
                K34.Text = objSetting.K34
                K35.Text = objSetting.K35
            Else
                ' Resetting the controls matters because LoadC can run more than once on the same
                ' window (the Catch block calls it again). Without this branch, K21 to K35 values
                ' from an earlier Nafti load would stay visible while another type is shown.
                K21.IsChecked = False
                ' The integer 0 becomes the text "0" on assignment, so each reset text box reads 0
                ' while each reset check box in this branch is cleared.
                K22.Text = 0
                K23.Text = 0
                K24.Text = 0
                K25.Text = 0

                K26.IsChecked = False
                K27.Text = 0
                K28.Text = 0
                K29.Text = 0
                K30.Text = 0

                K31.IsChecked = False
                K32.Text = 0
                K33.Text = 0
                K34.Text = 0
                K35.Text = 0

            End If

            ' C has two groups and M has twelve. They are written without blank lines between
            ' groups but keep the same order, a check box followed by four text fields, so M56 is
            ' the final check box and M57 to M60 are its values.
            C1.IsChecked = objSetting.C1
            C2.Text = objSetting.C2
            C3.Text = objSetting.C3
            C4.Text = objSetting.C4
            C5.Text = objSetting.C5
            C6.IsChecked = objSetting.C6
            C7.Text = objSetting.C7
            C8.Text = objSetting.C8
            C9.Text = objSetting.C9
            C10.Text = objSetting.C10

            M1.IsChecked = objSetting.M1
            M2.Text = objSetting.M2
            M3.Text = objSetting.M3
            M4.Text = objSetting.M4
            M5.Text = objSetting.M5
            M6.IsChecked = objSetting.M6
            M7.Text = objSetting.M7
            M8.Text = objSetting.M8
            M9.Text = objSetting.M9
            M10.Text = objSetting.M10
            M11.IsChecked = objSetting.M11
            M12.Text = objSetting.M12
            M13.Text = objSetting.M13
            M14.Text = objSetting.M14
            M15.Text = objSetting.M15
            M16.IsChecked = objSetting.M16
            M17.Text = objSetting.M17
            M18.Text = objSetting.M18
            M19.Text = objSetting.M19
            M20.Text = objSetting.M20
            M21.IsChecked = objSetting.M21
            M22.Text = objSetting.M22
            M23.Text = objSetting.M23
            M24.Text = objSetting.M24
            M25.Text = objSetting.M25
            M26.IsChecked = objSetting.M26
            M27.Text = objSetting.M27
            M28.Text = objSetting.M28
            M29.Text = objSetting.M29
            M30.Text = objSetting.M30
            M31.IsChecked = objSetting.M31
            M32.Text = objSetting.M32
            M33.Text = objSetting.M33
            M34.Text = objSetting.M34
            M35.Text = objSetting.M35
            M36.IsChecked = objSetting.M36
            M37.Text = objSetting.M37
            M38.Text = objSetting.M38
            M39.Text = objSetting.M39
            M40.Text = objSetting.M40
            M41.IsChecked = objSetting.M41
            M42.Text = objSetting.M42
            M43.Text = objSetting.M43
            M44.Text = objSetting.M44
            M45.Text = objSetting.M45
            M46.IsChecked = objSetting.M46
            M47.Text = objSetting.M47
            M48.Text = objSetting.M48
            M49.Text = objSetting.M49
            M50.Text = objSetting.M50
            M51.IsChecked = objSetting.M51
            M52.Text = objSetting.M52
            M53.Text = objSetting.M53
            M54.Text = objSetting.M54
            M55.Text = objSetting.M55
            M56.IsChecked = objSetting.M56
            M57.Text = objSetting.M57
            M58.Text = objSetting.M58
            M59.Text = objSetting.M59
            M60.Text = objSetting.M60

            ' B has four groups (20 fields) and S has three (15 fields), both following the same
            ' five-field layout.
            B1.IsChecked = objSetting.B1
            B2.Text = objSetting.B2
            B3.Text = objSetting.B3
            B4.Text = objSetting.B4
            B5.Text = objSetting.B5

            B6.IsChecked = objSetting.B6
            B7.Text = objSetting.B7
            B8.Text = objSetting.B8
            B9.Text = objSetting.B9
            B10.Text = objSetting.B10

            B11.IsChecked = objSetting.B11
            B12.Text = objSetting.B12
            B13.Text = objSetting.B13
            B14.Text = objSetting.B14
            B15.Text = objSetting.B15

            B16.IsChecked = objSetting.B16
            B17.Text = objSetting.B17
            B18.Text = objSetting.B18
            B19.Text = objSetting.B19
            B20.Text = objSetting.B20


            S1.IsChecked = objSetting.S1
            S2.Text = objSetting.S2
            S3.Text = objSetting.S3
            S4.Text = objSetting.S4
            S5.Text = objSetting.S5

            S6.IsChecked = objSetting.S6
            S7.Text = objSetting.S7
            S8.Text = objSetting.S8
            S9.Text = objSetting.S9
            S10.Text = objSetting.S10

            S11.IsChecked = objSetting.S11
            S12.Text = objSetting.S12
            S13.Text = objSetting.S13
            S14.Text = objSetting.S14
            S15.Text = objSetting.S15


            ' T1 to T35 are read like every other block, inside the outer Try, so a failure here
            ' still sends control to the fallback path.
            T1.IsChecked = objSetting.T1
            T2.Text = objSetting.T2
            T3.Text = objSetting.T3
            T4.Text = objSetting.T4
            T5.Text = objSetting.T5

            T6.IsChecked = objSetting.T6
            T7.Text = objSetting.T7
            T8.Text = objSetting.T8
            T9.Text = objSetting.T9
            T10.Text = objSetting.T10

            T11.IsChecked = objSetting.T11
            T12.Text = objSetting.T12
            T13.Text = objSetting.T13
            T14.Text = objSetting.T14
            T15.Text = objSetting.T15

            T16.IsChecked = objSetting.T16
            T17.Text = objSetting.T17
            T18.Text = objSetting.T18
            T19.Text = objSetting.T19
            T20.Text = objSetting.T20


            T21.IsChecked = objSetting.T21
            T22.Text = objSetting.T22
            T23.Text = objSetting.T23
            T24.Text = objSetting.T24
            T25.Text = objSetting.T25

            T26.IsChecked = objSetting.T26
            T27.Text = objSetting.T27
            T28.Text = objSetting.T28
            T29.Text = objSetting.T29
            T30.Text = objSetting.T30

            T31.IsChecked = objSetting.T31
            T32.Text = objSetting.T32
            T33.Text = objSetting.T33
            T34.Text = objSetting.T34
            T35.Text = objSetting.T35


            ' T36 to T40 get their own Try with an empty Catch, so an exception on any of these
            ' five lines is dropped and loading continues with BB and E. Lines in this block
            ' before the failing one keep their new values, and later ones are skipped.
            Try
                T36.IsChecked = objSetting.T36
                T37.Text = objSetting.T37
                T38.Text = objSetting.T38
                T39.Text = objSetting.T39
                T40.Text = objSetting.T40
            Catch ex As Exception

            End Try


            ' BB and E are one group each: BB1 and E1 are check boxes, the next four of each are
            ' text fields, and they are the last values copied from the record.
            BB1.IsChecked = objSetting.BB1
            BB2.Text = objSetting.BB2
            BB3.Text = objSetting.BB3
            BB4.Text = objSetting.BB4
            BB5.Text = objSetting.BB5


            E1.IsChecked = objSetting.E1
            E2.Text = objSetting.E2
            E3.Text = objSetting.E3
            E4.Text = objSetting.E4
            E5.Text = objSetting.E5

        Catch ex As Exception

            ' Reached when the record is missing or any assignment above threw. The message and
            ' the control that gets checked depend only on whether type equals
            ' EnumReport.Factor_Kala; every other value goes to the Else branch.
            If type = EnumReport.Factor_Kala Then
                ' Shows an OK-only warning with an exclamation icon before any control is changed,
                ' so the user sees the message before the save step runs.
                Dim res = PersianMessageBox_Mhclass.Show("هنوز تنظیمات فاکتور اتوماسیون حمل انجام نشده است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                ' Kala is checked before btn_Save_Click runs, so that call sees the Kala choice
                ' already in place; it is called directly with no sender or event arguments.
                Kala.IsChecked = True
                btn_Save_Click()
            Else
                Dim res = PersianMessageBox_Mhclass.Show("هنوز تنظیمات فاکتور اتوماسیون اموال انجام نشده است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                ' Mirrors the branch above for every other type: Nafti is checked and then the
                ' same btn_Save_Click is called directly.
                Nafti.IsChecked = True
                btn_Save_Click()
            End If


            ' This check reads the control after the save call has run, so it depends on the state
            ' btn_Save_Click leaves Kala in, not only on which branch was taken above.
            If Kala.IsChecked = True Then
                ' Reruns the whole load with EnumReport.Factor_Kala. Because that call starts
                ' again at the top, a failure inside it comes back through this same Catch block
                ' with type equal to Factor_Kala.
                LoadC(EnumReport.Factor_Kala)

            End If

        End Try



    End Sub

End Class
