Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports Stimulsoft.Base
Imports Stimulsoft.Report

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated>
Partial Public Class SettingPrint_form
    Inherits Window

    ''' <summary>
    ''' Every control group below keeps a stride of five: a CheckBox that turns the item's printing
    ''' on or off, then four TextBoxes for its numeric values. Item k of a group holds numbers 5k-4
    ''' to 5k, so the third item here is O11 with O12 to O15. A new item must add all five fields,
    ''' with its CheckBox on a number that leaves remainder 1 when divided by 5. Otherwise every
    ''' later item in that group falls out of step.
    ''' </summary>
    Friend WithEvents O1 As CheckBox
    ''' <summary>
    ''' O2 to O4 sit at offsets 1 to 3 of item 1, where the offset is (n - 1) mod 5. Offset 0
    ''' belongs to a CheckBox in every group here, so a field's type follows from its number alone.
    ''' </summary>
    Friend WithEvents O2 As TextBox
    Friend WithEvents O3 As TextBox
    Friend WithEvents O4 As TextBox

    ''' <summary>
    ''' G19 and G20 close item 4, which runs from G16 to G20, because (19 + 4) \ 5 and (20 + 4) \ 5
    ''' both give 4. An item boundary falls after every multiple of 5, so G21 opens item 5.
    ''' </summary>
    Friend WithEvents G19 As TextBox
    Friend WithEvents G20 As TextBox
    Friend WithEvents G21 As CheckBox
    Friend WithEvents G22 As TextBox
    Friend WithEvents G23 As TextBox
    Friend WithEvents G24 As TextBox
    Friend WithEvents G25 As TextBox
    ''' <summary>
    ''' G26 opens the sixth G item, since (26 + 4) \ 5 = 6. G30 is the highest G number, so a
    ''' seventh item would start at G31.
    ''' </summary>
    Friend WithEvents G26 As CheckBox
    Friend WithEvents G27 As TextBox
    Friend WithEvents G28 As TextBox
    Friend WithEvents G29 As TextBox
    Friend WithEvents G30 As TextBox

    ''' <summary>
    ''' IsChecked on a WPF CheckBox is a Nullable(Of Boolean) and can be Nothing when the box is
    ''' three-state. Code that reads D1 or any other group CheckBox should therefore compare it with
    ''' True rather than convert it directly.
    ''' </summary>
    Friend WithEvents D1 As CheckBox
    ''' <summary>
    ''' TextBox.Text in WPF is an empty string, not Nothing, when the box is blank. Integer.Parse
    ''' and Double.Parse throw on that empty string and on non-numeric text, while TryParse returns
    ''' False and leaves zero in its output argument.
    ''' </summary>
    Friend WithEvents D2 As TextBox
    Friend WithEvents D3 As TextBox
    Friend WithEvents D4 As TextBox
    Friend WithEvents D5 As TextBox
    Friend WithEvents D6 As CheckBox
    Friend WithEvents D7 As TextBox
    Friend WithEvents D8 As TextBox
    Friend WithEvents D9 As TextBox
    Friend WithEvents D10 As TextBox
    Friend WithEvents D11 As CheckBox
    Friend WithEvents D12 As TextBox
    Friend WithEvents D13 As TextBox
    Friend WithEvents D14 As TextBox
    Friend WithEvents D15 As TextBox
    Friend WithEvents D16 As CheckBox
    Friend WithEvents D17 As TextBox
    Friend WithEvents D18 As TextBox
    Friend WithEvents D19 As TextBox
    Friend WithEvents D20 As TextBox
    ''' <summary>
    ''' D21 is the CheckBox of item 5, since (21 + 4) \ 5 = 5 and (21 - 1) mod 5 = 0.
    ''' </summary>
    Friend WithEvents D21 As CheckBox
    Friend WithEvents D22 As TextBox
    Friend WithEvents D23 As TextBox
    Friend WithEvents D24 As TextBox
    Friend WithEvents D25 As TextBox
    Friend WithEvents D26 As CheckBox
    Friend WithEvents D27 As TextBox
    Friend WithEvents D28 As TextBox
    Friend WithEvents D29 As TextBox
    Friend WithEvents D30 As TextBox
    ''' <summary>
    ''' D31 opens the last D item, because (31 + 4) \ 5 = 7, and D35 is the highest D number.
    ''' </summary>
    Friend WithEvents D31 As CheckBox
    Friend WithEvents D32 As TextBox
    Friend WithEvents D33 As TextBox
    Friend WithEvents D34 As TextBox
    Friend WithEvents D35 As TextBox

    ''' <summary>
    ''' DD matches D in size: seven items each, from number 1 to 35. O has five items, F and G six
    ''' each, V and T eight each, K seven, C two, B four and S three.
    ''' </summary>
    Friend WithEvents DD1 As CheckBox
    ''' <summary>
    ''' D and DD share their numbering, so D17 and DD17 are both offset 1 of item 4 in their own
    ''' group. That match holds only while the two groups keep the same item count.
    ''' </summary>
    Friend WithEvents DD2 As TextBox
    Friend WithEvents DD3 As TextBox
    Friend WithEvents DD4 As TextBox
    Friend WithEvents DD5 As TextBox
    Friend WithEvents DD6 As CheckBox
    Friend WithEvents DD7 As TextBox
    Friend WithEvents DD8 As TextBox
    Friend WithEvents DD9 As TextBox
    Friend WithEvents DD10 As TextBox
    Friend WithEvents DD11 As CheckBox
    Friend WithEvents DD12 As TextBox
    Friend WithEvents DD13 As TextBox
    Friend WithEvents DD14 As TextBox
    Friend WithEvents DD15 As TextBox
    Friend WithEvents DD16 As CheckBox
    Friend WithEvents DD17 As TextBox
    Friend WithEvents DD18 As TextBox
    Friend WithEvents DD19 As TextBox
    Friend WithEvents DD20 As TextBox
    Friend WithEvents DD21 As CheckBox
    Friend WithEvents DD22 As TextBox
    Friend WithEvents DD23 As TextBox
    Friend WithEvents DD24 As TextBox
    Friend WithEvents DD25 As TextBox
    Friend WithEvents DD26 As CheckBox
    Friend WithEvents DD27 As TextBox
    Friend WithEvents DD28 As TextBox
    Friend WithEvents DD29 As TextBox
    Friend WithEvents DD30 As TextBox
    Friend WithEvents DD31 As CheckBox
    Friend WithEvents DD32 As TextBox
    Friend WithEvents DD33 As TextBox
    Friend WithEvents DD34 As TextBox
    Friend WithEvents DD35 As TextBox

    ''' <summary>
    ''' V numbers run from 1 to 40. V36 opens item 8 since (36 + 4) \ 5 = 8, and V37 to V40 are that
    ''' item's TextBoxes.
    ''' </summary>
    Friend WithEvents V1 As CheckBox
    Friend WithEvents V2 As TextBox
    Friend WithEvents V3 As TextBox
    Friend WithEvents V4 As TextBox
    Friend WithEvents V5 As TextBox
    Friend WithEvents V6 As CheckBox
    Friend WithEvents V7 As TextBox
    Friend WithEvents V8 As TextBox
    Friend WithEvents V9 As TextBox
    Friend WithEvents V10 As TextBox
    Friend WithEvents V11 As CheckBox
    Friend WithEvents V12 As TextBox
    Friend WithEvents V13 As TextBox
    Friend WithEvents V14 As TextBox
    Friend WithEvents V15 As TextBox
    Friend WithEvents V16 As CheckBox
    Friend WithEvents V17 As TextBox
    Friend WithEvents V18 As TextBox
    Friend WithEvents V19 As TextBox
    Friend WithEvents V20 As TextBox
    Friend WithEvents V21 As CheckBox
    Friend WithEvents V22 As TextBox
    Friend WithEvents V23 As TextBox
    Friend WithEvents V24 As TextBox
    Friend WithEvents V25 As TextBox
    Friend WithEvents V26 As CheckBox
    Friend WithEvents V27 As TextBox
    Friend WithEvents V28 As TextBox
    Friend WithEvents V29 As TextBox
    Friend WithEvents V30 As TextBox
    Friend WithEvents V31 As CheckBox
    Friend WithEvents V32 As TextBox
    Friend WithEvents V33 As TextBox
    Friend WithEvents V34 As TextBox
    Friend WithEvents V35 As TextBox
    Friend WithEvents V36 As CheckBox
    Friend WithEvents V37 As TextBox
    Friend WithEvents V38 As TextBox
    Friend WithEvents V39 As TextBox
    Friend WithEvents V40 As TextBox

    ''' <summary>
    ''' K keeps the same stride up to K35. For example, K33 gives (33 + 4) \ 5 = 7 and (33 - 1) mod
    ''' 5 = 2, which is the second TextBox of item 7.
    ''' </summary>
    Friend WithEvents K1 As CheckBox
    Friend WithEvents K2 As TextBox
    Friend WithEvents K3 As TextBox
    Friend WithEvents K4 As TextBox
    Friend WithEvents K5 As TextBox
    Friend WithEvents K6 As CheckBox
    Friend WithEvents K7 As TextBox
    Friend WithEvents K8 As TextBox
    Friend WithEvents K9 As TextBox
    Friend WithEvents K10 As TextBox
    Friend WithEvents K11 As CheckBox
    Friend WithEvents K12 As TextBox
    Friend WithEvents K13 As TextBox
    Friend WithEvents K14 As TextBox
    Friend WithEvents K15 As TextBox
    Friend WithEvents K16 As CheckBox
    Friend WithEvents K17 As TextBox
    Friend WithEvents K18 As TextBox
    Friend WithEvents K19 As TextBox
    Friend WithEvents K20 As TextBox
    ''' <summary>
    ''' The Labels lbl1 to lbl3 sit between K items but take no K number. K21, K26 and K31 therefore
    ''' still land on the CheckBox positions of items 5, 6 and 7.
    ''' </summary>
    Friend WithEvents lbl1 As Label
    Friend WithEvents K21 As CheckBox
    Friend WithEvents K22 As TextBox
    Friend WithEvents K23 As TextBox
    Friend WithEvents K24 As TextBox
    Friend WithEvents K25 As TextBox
    Friend WithEvents lbl2 As Label
    Friend WithEvents K26 As CheckBox
    Friend WithEvents K27 As TextBox
    Friend WithEvents K28 As TextBox
    Friend WithEvents K29 As TextBox
    Friend WithEvents K30 As TextBox
    Friend WithEvents lbl3 As Label
    Friend WithEvents K31 As CheckBox
    Friend WithEvents K32 As TextBox
    Friend WithEvents K33 As TextBox
    Friend WithEvents K34 As TextBox
    Friend WithEvents K35 As TextBox

    ''' <summary>
    ''' C has only C1 to C10. C1 heads item 1 and C6 heads item 2, so C5 is the last field of item
    ''' 1.
    ''' </summary>
    Friend WithEvents C1 As CheckBox
    Friend WithEvents C2 As TextBox
    Friend WithEvents C3 As TextBox
    Friend WithEvents C4 As TextBox
    Friend WithEvents C5 As TextBox
    Friend WithEvents C6 As CheckBox
    Friend WithEvents C7 As TextBox
    Friend WithEvents C8 As TextBox
    Friend WithEvents C9 As TextBox
    Friend WithEvents C10 As TextBox

    ''' <summary>
    ''' With 60 fields this is the largest group, twelve items. Its last item is M56, with M57 to
    ''' M60.
    ''' </summary>
    Friend WithEvents M1 As CheckBox
    ''' <summary>
    ''' M47 traces to (47 + 4) \ 5 = 10 with offset (47 - 1) mod 5 = 1, which is the first TextBox
    ''' of item 10. Running this check on the neighbours of a planned insertion shows whether their
    ''' item and offset stay unchanged.
    ''' </summary>
    Friend WithEvents M2 As TextBox
    Friend WithEvents M3 As TextBox
    Friend WithEvents M4 As TextBox
    Friend WithEvents M5 As TextBox
    Friend WithEvents M6 As CheckBox
    Friend WithEvents M7 As TextBox
    Friend WithEvents M8 As TextBox
    Friend WithEvents M9 As TextBox
    Friend WithEvents M10 As TextBox
    Friend WithEvents M11 As CheckBox
    Friend WithEvents M12 As TextBox
    Friend WithEvents M13 As TextBox
    Friend WithEvents M14 As TextBox
    Friend WithEvents M15 As TextBox
    Friend WithEvents M16 As CheckBox
    Friend WithEvents M17 As TextBox
    Friend WithEvents M18 As TextBox
    Friend WithEvents M19 As TextBox
    Friend WithEvents M20 As TextBox
    Friend WithEvents M21 As CheckBox
    Friend WithEvents M22 As TextBox
    Friend WithEvents M23 As TextBox
    Friend WithEvents M24 As TextBox
    Friend WithEvents M25 As TextBox
    Friend WithEvents M26 As CheckBox
    Friend WithEvents M27 As TextBox
    Friend WithEvents M28 As TextBox
    Friend WithEvents M29 As TextBox
    Friend WithEvents M30 As TextBox
    Friend WithEvents M31 As CheckBox
    Friend WithEvents M32 As TextBox
    Friend WithEvents M33 As TextBox
    Friend WithEvents M34 As TextBox
    Friend WithEvents M35 As TextBox
    Friend WithEvents M36 As CheckBox
    Friend WithEvents M37 As TextBox
    Friend WithEvents M38 As TextBox
    Friend WithEvents M39 As TextBox
    Friend WithEvents M40 As TextBox
    Friend WithEvents M41 As CheckBox
    Friend WithEvents M42 As TextBox
    Friend WithEvents M43 As TextBox
    Friend WithEvents M44 As TextBox
    Friend WithEvents M45 As TextBox
    Friend WithEvents M46 As CheckBox
    Friend WithEvents M47 As TextBox
    Friend WithEvents M48 As TextBox
    Friend WithEvents M49 As TextBox
    Friend WithEvents M50 As TextBox
    Friend WithEvents M51 As CheckBox
    Friend WithEvents M52 As TextBox
    Friend WithEvents M53 As TextBox
    Friend WithEvents M54 As TextBox
    Friend WithEvents M55 As TextBox
    Friend WithEvents M56 As CheckBox
    Friend WithEvents M57 As TextBox
    Friend WithEvents M58 As TextBox
    Friend WithEvents M59 As TextBox
    Friend WithEvents M60 As TextBox

    ''' <summary>
    ''' B16 opens item 4 because (16 + 4) \ 5 = 4, and B20 ends that item.
    ''' </summary>
    Friend WithEvents B1 As CheckBox
    Friend WithEvents B2 As TextBox
    Friend WithEvents B3 As TextBox
    Friend WithEvents B4 As TextBox
    Friend WithEvents B5 As TextBox
    Friend WithEvents B6 As CheckBox
    Friend WithEvents B7 As TextBox
    Friend WithEvents B8 As TextBox
    Friend WithEvents B9 As TextBox
    Friend WithEvents B10 As TextBox
    Friend WithEvents B11 As CheckBox
    Friend WithEvents B12 As TextBox
    Friend WithEvents B13 As TextBox
    Friend WithEvents B14 As TextBox
    Friend WithEvents B15 As TextBox
    Friend WithEvents B16 As CheckBox
    Friend WithEvents B17 As TextBox
    Friend WithEvents B18 As TextBox
    Friend WithEvents B19 As TextBox
    Friend WithEvents B20 As TextBox

    ''' <summary>
    ''' S runs only to S15, so S11 opens the third item and S12 to S15 are its TextBoxes.
    ''' </summary>
    Friend WithEvents S1 As CheckBox
    Friend WithEvents S2 As TextBox
    Friend WithEvents S3 As TextBox
    Friend WithEvents S4 As TextBox
    Friend WithEvents S5 As TextBox
    Friend WithEvents S6 As CheckBox
    Friend WithEvents S7 As TextBox
    Friend WithEvents S8 As TextBox
    Friend WithEvents S9 As TextBox
    Friend WithEvents S10 As TextBox
    Friend WithEvents S11 As CheckBox
    Friend WithEvents S12 As TextBox
    Friend WithEvents S13 As TextBox
    Friend WithEvents S14 As TextBox
    Friend WithEvents S15 As TextBox

    ''' <summary>
    ''' T matches V in size, with numbers 1 to 40. T36 and V36 are each the CheckBox of item 8 in
    ''' their own group.
    ''' </summary>
    Friend WithEvents T1 As CheckBox
    Friend WithEvents T2 As TextBox
    Friend WithEvents T3 As TextBox
    Friend WithEvents T4 As TextBox
    Friend WithEvents T5 As TextBox
    Friend WithEvents T6 As CheckBox
    Friend WithEvents T7 As TextBox
    Friend WithEvents T8 As TextBox
    Friend WithEvents T9 As TextBox
    Friend WithEvents T10 As TextBox
    Friend WithEvents T11 As CheckBox
    Friend WithEvents T12 As TextBox
    Friend WithEvents T13 As TextBox
    Friend WithEvents T14 As TextBox
    Friend WithEvents T15 As TextBox
    Friend WithEvents T16 As CheckBox
    Friend WithEvents T17 As TextBox
    Friend WithEvents T18 As TextBox
    Friend WithEvents T19 As TextBox
    Friend WithEvents T20 As TextBox
    Friend WithEvents T21 As CheckBox
    Friend WithEvents T22 As TextBox
    Friend WithEvents T23 As TextBox
    Friend WithEvents T24 As TextBox
    Friend WithEvents T25 As TextBox
    Friend WithEvents T26 As CheckBox
    Friend WithEvents T27 As TextBox
    Friend WithEvents T28 As TextBox
    Friend WithEvents T29 As TextBox
    Friend WithEvents T30 As TextBox
    Friend WithEvents T31 As CheckBox
    Friend WithEvents T32 As TextBox
    Friend WithEvents T33 As TextBox
    Friend WithEvents T34 As TextBox
    Friend WithEvents T35 As TextBox
    Friend WithEvents T36 As CheckBox
    Friend WithEvents T37 As TextBox
    Friend WithEvents T38 As TextBox
    Friend WithEvents T39 As TextBox
    Friend WithEvents T40 As TextBox

    ''' <summary>
    ''' BB and E each hold a single item, so the CheckBox is number 1 and the TextBoxes are 2 to 5.
    ''' </summary>
    Friend WithEvents BB1 As CheckBox
    Friend WithEvents BB2 As TextBox
    Friend WithEvents BB3 As TextBox
    Friend WithEvents BB4 As TextBox
    Friend WithEvents BB5 As TextBox

    Friend WithEvents E1 As CheckBox
    ''' <summary>
    ''' E2 to E5 fill offsets 1 to 4 of E's only item, so a second E item would begin at E6 with a
    ''' CheckBox.
    ''' </summary>
    Friend WithEvents E2 As TextBox
    Friend WithEvents E3 As TextBox
    Friend WithEvents E4 As TextBox
    Friend WithEvents E5 As TextBox

    ''' <summary>
    ''' Nafti is the only RadioButton here and belongs to no group's five-field stride. In WPF,
    ''' checking a RadioButton clears the others that share its GroupName or, when no GroupName is
    ''' set, its parent panel.
    ''' </summary>
    Friend WithEvents Nafti As RadioButton
    ''' <summary>
    ''' Friend lets any code in the same assembly read or replace these controls directly, not only
    ''' this window.
    ''' </summary>
    Friend WithEvents btn As Button
    ''' <summary>
    ''' A WithEvents field is backed by a property. Assigning another Button to btnDefault moves any
    ''' Handles btnDefault.Click handler to the new button, and assigning Nothing detaches that
    ''' handler.
    ''' </summary>
    Friend WithEvents btnDefault As Button
    ''' <summary>
    ''' lblTitle is a WPF Label, so its text is set through Content rather than a Text property. An
    ''' underscore in a string given as Content marks an access key and is not displayed.
    ''' </summary>
    Friend WithEvents lblTitle As Label

    ''' <summary>
    ''' A class-level Boolean starts as False, so this reads False until code in this class sets it.
    ''' </summary>
    Dim isLoaded As Boolean
End Class
