' Restores the default print layout for one of two invoice kinds, and handles dragging and closing
' the settings window. After the user confirms, RestoreDefaultSettings uses the Kala checkbox to
' pick the goods row or the fuel row. It deletes that row inside a transaction, inserts a freshly
' built row with fixed default values under the same Id, and commits only if the insert saved
' without error. The delete and the insert share one transaction, so a failed insert leaves the
' old row in place. The checkbox is read afresh at each choice, so every branch follows its state
' at the moment of the click.
#Region "Imports"

Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Media
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports RibbonControlsLibrary
Imports System.Data.Entity
Imports QuateZa.Class_All

#End Region
Partial Public Class SettingPrint_form
    Inherits System.Windows.Window

#Region "btnDefault_Click"

    ''' <summary>
    ''' Only forwards to RestoreDefaultSettings, so the reset does not depend on which control
    ''' raised the click or on its event arguments.
    ''' </summary>
    Private Sub btnDefault_Click(sender As Object, e As RoutedEventArgs)
        RestoreDefaultSettings()
    End Sub

    ''' <summary>
    ''' Runs in a fixed order: confirm, begin the transaction, delete and save the old row, build
    ''' the default row, overwrite T31–T35, add it, save, then commit or roll back, show a message
    ''' and close on success. Each step depends on the one before it; for example, the rollback can
    ''' only undo the delete because both saves ran inside the same transaction.
    ''' </summary>
    Private Sub RestoreDefaultSettings()
        ' Holds the user's answer to the confirmation prompt. The prompt asks about the goods
        ' configuration when Kala is checked and about the home-appliances configuration
        ' otherwise.
        Dim msg As MessageBoxResult
        ' Kala.IsChecked is a nullable Boolean. An unset value counts as False here and in every
        ' later test, so an indeterminate checkbox resets the fuel (nafti) row.
        msg = MhclassLib.PersianMessageBox_Mhclass.Show(If(Kala.IsChecked, "مایلید پیکربندی کالا به حالت پیش‌فرض بازگردانده شود؟", "مایلید پیکربندی لوازم منزل به حالت پیش‌فرض بازگردانده شود؟"), "", MsgMhButton.YesNo, MsgMhIcon.Question)
        ' Any answer other than Yes skips the whole reset, so no transaction is begun and no row
        ' is touched.
        If msg = MessageBoxResult.Yes Then
            ' Begun before the delete's SaveChanges so that the delete and the later insert commit
            ' or roll back as one unit. It is disposed on both the success path and the error path
            ' below.
            Dim tx As DbContextTransaction = Db.Database.BeginTransaction()
            ' The same test picks the row to delete, the Id of the new row and the K21–K35 values.
            ' All three therefore always agree for a single click.
            If Kala.IsChecked Then
                ' Once this runs, errors are skipped for the rest of the procedure and not just
                ' for the next line. That covers the Add and the second SaveChanges, whose error
                ' is checked below.
                On Error Resume Next
                ' When no row has this Id, FirstOrDefault yields Nothing. Any error that causes in
                ' Remove or SaveChanges is skipped, and the procedure still goes on to insert a
                ' fresh row, so the reset also works when no goods row was saved before.
                Db.SettingPrint.Remove(Db.SettingPrint.Where(Function(i) i.Id = EnumReport.Factor_Kala).FirstOrDefault)
                ' The delete is saved before the replacement is built, so the old row is gone from
                ' the database before a new row with the same Id is inserted.
                Db.SaveChanges()
            Else
                ' Resume Next has to be switched on separately here because only one branch runs.
                ' Without it, a failure in the fuel branch would raise an exception out of the
                ' procedure while the transaction is still open.
                On Error Resume Next
                ' Removes the row used when Kala is not checked, the counterpart of the
                ' goods (kala) row above.
                Db.SettingPrint.Remove(Db.SettingPrint.Where(Function(i) i.Id = EnumReport.Factor_Nafti).FirstOrDefault)
                ' As in the goods branch, this runs inside the transaction, so the deletion is not
                ' final until the commit below.
                Db.SaveChanges()
            End If

            ' The new row reuses the Id just deleted, so it replaces the removed configuration
            ' instead of adding a second one. Most groups here are five fields: a True flag
            ' followed by four numbers, for example O1–O5 set to True, 35, 23, 35 and 158. Only Id
            ' and K21–K35 depend on the checkbox: with Kala checked, K21, K26 and K31 are False
            ' and the other K fields in that range are 0; unchecked, they are True and 1.
            Dim UpadateDefoultSetting As New SettingPrint With {
                    .Id = If(Kala.IsChecked, EnumReport.Factor_Kala, EnumReport.Factor_Nafti),
                    .O1 = True,
                        .O2 = 35,
                        .O3 = 23,
                        .O4 = 35,
                        .O5 = 158,
                        .O6 = True,
                        .O7 = 35,
                        .O8 = 28,
                        .O9 = 35,
                        .O10 = 162,
                        .O11 = True,
                        .O12 = 150,
                        .O13 = 20,
                        .O14 = 150,
                        .O15 = 155,
                        .O16 = True,
                        .O17 = 150,
                        .O18 = 25,
                        .O19 = 150,
                        .O20 = 160,
                        .O21 = True,
                        .O22 = 130,
                        .O23 = 25,
                        .O24 = 130,
                        .O25 = 160,
                        .F1 = True,
                        .F2 = 165,
                        .F3 = 33,
                        .F4 = 165,
                        .F5 = 170,
                        .F6 = True,
                        .F7 = 7,
                        .F8 = 33,
                        .F9 = 7,
                        .F10 = 170,
                        .F11 = True,
                        .F12 = 110,
                        .F13 = 38,
                        .F14 = 110,
                        .F15 = 175,
                        .F16 = True,
                        .F17 = 140,
                        .F18 = 38,
                        .F19 = 140,
                        .F20 = 175,
                        .F21 = True,
                        .F22 = 80,
                        .F23 = 38,
                        .F24 = 80,
                        .F25 = 175,
                        .F26 = True,
                        .F27 = 50,
                        .F28 = 38,
                        .F29 = 50,
                        .F30 = 175,
                        .G1 = True,
                        .G2 = 165,
                        .G3 = 43,
                        .G4 = 165,
                        .G5 = 181,
                        .G6 = True,
                        .G7 = 1,
                        .G8 = 43,
                        .G9 = 7,
                        .G10 = 181,
                        .G11 = True,
                        .G12 = 110,
                        .G13 = 48,
                        .G14 = 110,
                        .G15 = 186,
                        .G16 = True,
                        .G17 = 140,
                        .G18 = 48,
                        .G19 = 140,
                        .G20 = 186,
                        .G21 = True,
                        .G22 = 80,
                        .G23 = 48,
                        .G24 = 80,
                        .G25 = 186,
                        .G26 = True,
                        .G27 = 50,
                        .G28 = 48,
                        .G29 = 50,
                        .G30 = 186,
                        .D1 = True,
                        .D2 = 165,
                        .D3 = 53,
                        .D4 = 165,
                        .D5 = 191,
                        .D6 = True,
                        .D7 = 142,
                        .D8 = 53,
                        .D9 = 142,
                        .D10 = 191,
                        .D11 = True,
                        .D12 = 115,
                        .D13 = 53,
                        .D14 = 115,
                        .D15 = 191,
                        .D16 = True,
                        .D17 = 97,
                        .D18 = 53,
                        .D19 = 97,
                        .D20 = 191,
                        .D21 = True,
                        .D22 = 70,
                        .D23 = 53,
                        .D24 = 70,
                        .D25 = 191,
                        .D26 = True,
                        .D27 = 50,
                        .D28 = 53,
                        .D29 = 50,
                        .D30 = 191,
                        .D31 = True,
                        .D32 = 23,
                        .D33 = 53,
                        .D34 = 23,
                        .D35 = 191,
                        .DD1 = True,
                        .DD2 = 165,
                        .DD3 = 62,
                        .DD4 = 165,
                        .DD5 = 201,
                        .DD6 = True,
                        .DD7 = 142,
                        .DD8 = 62,
                        .DD9 = 142,
                        .DD10 = 201,
                        .DD11 = True,
                        .DD12 = 115,
                        .DD13 = 62,
                        .DD14 = 115,
                        .DD15 = 201,
                        .DD16 = True,
                        .DD17 = 97,
                        .DD18 = 62,
                        .DD19 = 97,
                        .DD20 = 201,
                        .DD21 = True,
                        .DD22 = 70,
                        .DD23 = 62,
                        .DD24 = 70,
                        .DD25 = 201,
                        .DD26 = True,
                        .DD27 = 50,
                        .DD28 = 62,
                        .DD29 = 50,
                        .DD30 = 201,
                        .DD31 = True,
                        .DD32 = 23,
                        .DD33 = 62,
                        .DD34 = 23,
                        .DD35 = 201,
                        .V1 = True,
                        .V2 = 170,
                        .V3 = 72,
                        .V4 = 170,
                        .V5 = 213,
                        .V6 = True,
                        .V7 = 155,
                        .V8 = 72,
                        .V9 = 155,
                        .V10 = 213,
                        .V11 = True,
                        .V12 = 135,
                        .V13 = 72,
                        .V14 = 135,
                        .V15 = 213,
                        .V16 = True,
                        .V17 = 115,
                        .V18 = 72,
                        .V19 = 115,
                        .V20 = 213,
                        .V21 = True,
                        .V22 = 96,
                        .V23 = 72,
                        .V24 = 96,
                        .V25 = 213,
                        .V26 = True,
                        .V27 = 80,
                        .V28 = 72,
                        .V29 = 80,
                        .V30 = 213,
                        .V31 = True,
                        .V32 = 45,
                        .V33 = 72,
                        .V34 = 45,
                        .V35 = 213,
                        .V36 = True,
                        .V37 = 23,
                        .V38 = 72,
                        .V39 = 23,
                        .V40 = 213,
                        .K1 = True,
                        .K2 = 155,
                        .K3 = 87,
                        .K4 = 155,
                        .K5 = 229,
                        .K6 = True,
                        .K7 = 112,
                        .K8 = 87,
                        .K9 = 112,
                        .K10 = 229,
                        .K11 = True,
                        .K12 = 98,
                        .K13 = 87,
                        .K14 = 98,
                        .K15 = 229,
                        .K16 = True,
                        .K17 = 132,
                        .K18 = 87,
                        .K19 = 132,
                        .K20 = 229,
                        .K21 = If(Kala.IsChecked, False, True),
                        .K22 = If(Kala.IsChecked, 0, 1),
                        .K23 = If(Kala.IsChecked, 0, 1),
                        .K24 = If(Kala.IsChecked, 0, 1),
                        .K25 = If(Kala.IsChecked, 0, 1),
                        .K26 = If(Kala.IsChecked, False, True),
                        .K27 = If(Kala.IsChecked, 0, 1),
                        .K28 = If(Kala.IsChecked, 0, 1),
                        .K29 = If(Kala.IsChecked, 0, 1),
                        .K30 = If(Kala.IsChecked, 0, 1),
                        .K31 = If(Kala.IsChecked, False, True),
                        .K32 = If(Kala.IsChecked, 0, 1),
                        .K33 = If(Kala.IsChecked, 0, 1),
                        .K34 = If(Kala.IsChecked, 0, 1),
                        .K35 = If(Kala.IsChecked, 0, 1),
                        .C1 = True,
                        .C2 = 72,
                        .C3 = 87,
                        .C4 = 72,
                        .C5 = 229,
                        .C6 = True,
                        .C7 = 37,
                        .C8 = 87,
                        .C9 = 37,
                        .C10 = 229,
                        .M1 = True,
                        .M2 = 170,
                        .M3 = 94,
                        .M4 = 170,
                        .M5 = 236,
                        .M6 = True,
                        .M7 = 145,
                        .M8 = 94,
                        .M9 = 145,
                        .M10 = 236,
                        .M11 = True,
                        .M12 = 93,
                        .M13 = 94,
                        .M14 = 93,
                        .M15 = 236,
                        .M16 = True,
                        .M17 = 120,
                        .M18 = 94,
                        .M19 = 120,
                        .M20 = 236,
                        .M21 = True,
                        .M22 = 65,
                        .M23 = 94,
                        .M24 = 65,
                        .M25 = 236,
                        .M26 = True,
                        .M27 = 25,
                        .M28 = 94,
                        .M29 = 25,
                        .M30 = 236,
                        .M31 = True,
                        .M32 = 160,
                        .M33 = 99,
                        .M34 = 160,
                        .M35 = 242,
                        .M36 = True,
                        .M37 = 125,
                        .M38 = 99,
                        .M39 = 125,
                        .M40 = 242,
                        .M41 = True,
                        .M42 = 85,
                        .M43 = 99,
                        .M44 = 85,
                        .M45 = 242,
                        .M46 = True,
                        .M47 = 40,
                        .M48 = 99,
                        .M49 = 40,
                        .M50 = 242,
                        .M51 = 1,
                        .M52 = 0,
                        .M53 = 0,
                        .M54 = 0,
                        .M55 = 0,
                        .M56 = True,
                        .M57 = 0,
                        .M58 = 0,
                        .M59 = 0,
                        .M60 = 0,
                        .B1 = True,
                        .B2 = 145,
                        .B3 = 104,
                        .B4 = 145,
                        .B5 = 248,
                        .B6 = True,
                        .B7 = 110,
                        .B8 = 104,
                        .B9 = 110,
                        .B10 = 248,
                        .B11 = True,
                        .B12 = 75,
                        .B13 = 104,
                        .B14 = 75,
                        .B15 = 248,
                        .B16 = True,
                        .B17 = 40,
                        .B18 = 104,
                        .B19 = 40,
                        .B20 = 248,
                        .S1 = True,
                        .S2 = 125,
                        .S3 = 109,
                        .S4 = 125,
                        .S5 = 254,
                        .S6 = True,
                        .S7 = 95,
                        .S8 = 109,
                        .S9 = 95,
                        .S10 = 254,
                        .S11 = True,
                        .S12 = 7,
                        .S13 = 109,
                        .S14 = 7,
                        .S15 = 254,
                        .T1 = True,
                        .T2 = 80,
                        .T3 = 114,
                        .T4 = 80,
                        .T5 = 260,
                        .T6 = True,
                        .T7 = 7,
                        .T8 = 53,
                        .T9 = 7,
                        .T10 = 192,
                        .T11 = True,
                        .T12 = 7,
                        .T13 = 120,
                        .T14 = 7,
                        .T15 = 266,
                        .T16 = True,
                        .T17 = 7,
                        .T18 = 16,
                        .T19 = 7,
                        .T20 = 151,
                        .T21 = True,
                        .T22 = 7,
                        .T23 = 125,
                        .T24 = 7,
                        .T25 = 271,
                        .T26 = True,
                        .T27 = 191,
                        .T28 = 70,
                        .T29 = 191,
                        .T30 = 209,
                        .T31 = True,
                        .T32 = 197,
                        .T33 = 70,
                        .T34 = 197,
                        .T35 = 209,
                        .BB1 = True,
                        .BB2 = 50,
                        .BB3 = 129,
                        .BB4 = 50,
                        .BB5 = 275,
                        .E1 = True,
                        .E2 = 10,
                        .E3 = 17,
                        .E4 = 1,
                        .E5 = 1
                    }
            ' T31–T35 were already set in the initializer, and these assignments run after it. The
            ' stored row therefore ends with T32 and T34 at 206 rather than 197, while T31, T33
            ' and T35 keep the same values they already had.
            UpadateDefoultSetting.T31 = True
            UpadateDefoultSetting.T32 = 206
            UpadateDefoultSetting.T33 = 70
            UpadateDefoultSetting.T34 = 206
            UpadateDefoultSetting.T35 = 209

            ' Add only marks the row as new. Nothing reaches the database until the SaveChanges
            ' call below.
            Db.SettingPrint.Add(UpadateDefoultSetting)
            ' If this insert fails, the delete is rolled back with it, the error is shown and the
            ' window stays open.
            Err.Clear()
            Db.SaveChanges()
            ' Because of the Err.Clear just above, only an error from this insert's SaveChanges
            ' can block the commit; errors skipped during the delete are not counted.
            If Err.Number = 0 Then tx.Commit()
            ' Resume Next is still in force, so an error raised by Commit also leaves Err.Number
            ' nonzero, and that case takes this branch as well.
            If Err.Number <> 0 Then
                tx.Rollback()
                ' Detaching the unsaved row stops the change tracker from trying to insert it
                ' again the next time SaveChanges runs while this window is open.
                Db.Entry(UpadateDefoultSetting).State = EntityState.Detached
                tx.Dispose()
                MhclassLib.PersianMessageBox_Mhclass.Show("خطا در ذخیره سازی رخ داده است !!!", "", MsgMhButton.OK, MsgMhIcon.Error)
                ' Exit Sub skips the success message and Me.Close, so the window stays open for
                ' another attempt or for cancelling.
                Exit Sub
            End If
            ' Disposing ends the committed transaction before the success message and the close.
            tx.Dispose()
            MhclassLib.PersianMessageBox_Mhclass.Show("پیکربندی با موفقیت انجام شد", "", MsgMhButton.OK, MsgMhIcon.Success)
            ' Reached only after a successful commit, so the window closes only once the new
            ' defaults are stored.
            Me.Close()


        End If
    End Sub

#End Region

    ''' <summary>
    ''' DragMove works only while the primary mouse button is down. The empty Catch drops the
    ''' exception it raises otherwise, for example on a right-button press, so such a click does
    ''' nothing.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try : Me.DragMove() : Catch ex As Exception : End Try
    End Sub

    ''' <summary>
    ''' Closes the window with no confirmation and without changing any SettingPrint row.
    ''' </summary>
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same drag handling as Rectangle_MouseDown, so the window can also be moved from a press on
    ''' this label.
    ''' </summary>
    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try : Me.DragMove() : Catch ex As Exception : End Try
    End Sub

    ''' <summary>
    ''' A second rectangle handler with the same drag behaviour; a failed DragMove is ignored here
    ''' too.
    ''' </summary>
    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try : Me.DragMove() : Catch ex As Exception : End Try
    End Sub

    ''' <summary>
    ''' Closes the window as a cancel; it leaves the stored print settings as they are.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

End Class
