''' <summary>
''' Holds a flat set of values as auto-implemented properties, with no methods, constructor or
''' validation, so code that fills an instance and code that reads it share its state directly and
''' in no required order. An Id string sits beside fourteen lettered groups, and each group lives in
''' its own #Region. In most groups the members come in blocks of five: one Boolean? flag followed
''' by four Integer? values, so member n is a flag when n mod 5 = 1. M51, S16 and T36 break that
''' rule, and O1 is a plain Boolean. Every other member starts as Nothing until it is assigned.
''' </summary>
Public Class SettingPrint
    ''' <summary>
    ''' Id is a plain String with no initializer, so a new instance holds Nothing here until a
    ''' caller sets it, and nothing in the class checks it for emptiness or uniqueness.
    ''' </summary>
    Public Property Id As String
#Region "1کارنامه و پیش کارنامه"
    ''' <summary>
    ''' O1 is the only flag that is not nullable, so it starts as False and cannot hold Nothing. A
    ''' reader therefore cannot tell "never set" from "set to False" here, unlike O6, O11, O16 and
    ''' O21, which are Boolean? and start as Nothing.
    ''' </summary>
    Public Property O1 As Boolean

    ''' <summary>
    ''' O2 to O5 are the first block of four Integer? values after a flag. No range is enforced, so
    ''' zero and negative numbers are stored as given. In Visual Basic, arithmetic on an unset
    ''' member yields Nothing: for example, O2 + 1 is Nothing while O2 is unset.
    ''' </summary>
    Public Property O2 As Integer?

    Public Property O3 As Integer?

    Public Property O4 As Integer?

    Public Property O5 As Integer?

    Public Property O6 As Boolean?

    Public Property O7 As Integer?

    Public Property O8 As Integer?

    Public Property O9 As Integer?

    Public Property O10 As Integer?

    Public Property O11 As Boolean?

    Public Property O12 As Integer?

    Public Property O13 As Integer?

    Public Property O14 As Integer?

    Public Property O15 As Integer?

    Public Property O16 As Boolean?

    Public Property O17 As Integer?

    Public Property O18 As Integer?

    Public Property O19 As Integer?

    Public Property O20 As Integer?

    Public Property O21 As Boolean?

    Public Property O22 As Integer?

    Public Property O23 As Integer?

    Public Property O24 As Integer?

    Public Property O25 As Integer?

#End Region

#Region "2کارنامه و پیش کارنامه توصیفی"
    ''' <summary>
    ''' F has 30 members in six blocks of five, with flags at F1, F6, F11, F16, F21 and F26 (26 mod
    ''' 5 = 1). Its shape matches O apart from the nullable first flag and the extra block F26 to
    ''' F30.
    ''' </summary>
    Public Property F1 As Boolean?

    Public Property F2 As Integer?

    Public Property F3 As Integer?

    Public Property F4 As Integer?

    Public Property F5 As Integer?

    Public Property F6 As Boolean?

    Public Property F7 As Integer?

    Public Property F8 As Integer?

    Public Property F9 As Integer?

    Public Property F10 As Integer?

    Public Property F11 As Boolean?

    Public Property F12 As Integer?

    Public Property F13 As Integer?

    Public Property F14 As Integer?

    Public Property F15 As Integer?

    Public Property F16 As Boolean?

    Public Property F17 As Integer?

    Public Property F18 As Integer?

    Public Property F19 As Integer?

    Public Property F20 As Integer?

    Public Property F21 As Boolean?

    Public Property F22 As Integer?

    Public Property F23 As Integer?

    Public Property F24 As Integer?

    Public Property F25 As Integer?

    Public Property F26 As Boolean?

    Public Property F27 As Integer?

    Public Property F28 As Integer?

    Public Property F29 As Integer?

    Public Property F30 As Integer?

#End Region

#Region "3پیشرفت تحصیلی و پیش نسخه ورقه و کارنامه تحلیلی"
    ''' <summary>
    ''' G mirrors F position for position: 30 members, flags at 1, 6, 11, 16, 21 and 26 and integers
    ''' elsewhere, so code that walks F by index can walk G the same way.
    ''' </summary>
    Public Property G1 As Boolean?

    Public Property G2 As Integer?

    Public Property G3 As Integer?

    Public Property G4 As Integer?

    Public Property G5 As Integer?

    Public Property G6 As Boolean?

    Public Property G7 As Integer?

    Public Property G8 As Integer?

    Public Property G9 As Integer?

    Public Property G10 As Integer?

    Public Property G11 As Boolean?

    Public Property G12 As Integer?

    Public Property G13 As Integer?

    Public Property G14 As Integer?

    Public Property G15 As Integer?

    Public Property G16 As Boolean?

    Public Property G17 As Integer?

    Public Property G18 As Integer?

    Public Property G19 As Integer?

    Public Property G20 As Integer?

    Public Property G21 As Boolean?

    Public Property G22 As Integer?

    Public Property G23 As Integer?

    Public Property G24 As Integer?

    Public Property G25 As Integer?

    Public Property G26 As Boolean?

    Public Property G27 As Integer?

    Public Property G28 As Integer?

    Public Property G29 As Integer?

    Public Property G30 As Integer?

#End Region

#Region "4پیشرفت تحصیلی فرم و کارنامه تحلیلی"
    ''' <summary>
    ''' D extends the layout to 35 members in seven blocks by adding the flag D31 with D32 to D35
    ''' after it.
    ''' </summary>
    Public Property D1 As Boolean?

    Public Property D2 As Integer?

    Public Property D3 As Integer?

    Public Property D4 As Integer?

    Public Property D5 As Integer?

    Public Property D6 As Boolean?

    Public Property D7 As Integer?

    Public Property D8 As Integer?

    Public Property D9 As Integer?

    Public Property D10 As Integer?

    Public Property D11 As Boolean?

    Public Property D12 As Integer?

    Public Property D13 As Integer?

    Public Property D14 As Integer?

    Public Property D15 As Integer?

    Public Property D16 As Boolean?

    Public Property D17 As Integer?

    Public Property D18 As Integer?

    Public Property D19 As Integer?

    Public Property D20 As Integer?

    Public Property D21 As Boolean?

    Public Property D22 As Integer?

    Public Property D23 As Integer?

    Public Property D24 As Integer?

    Public Property D25 As Integer?

    Public Property D26 As Boolean?

    Public Property D27 As Integer?

    Public Property D28 As Integer?

    Public Property D29 As Integer?

    Public Property D30 As Integer?

    Public Property D31 As Boolean?

    Public Property D32 As Integer?

    Public Property D33 As Integer?

    Public Property D34 As Integer?

    Public Property D35 As Integer?

#End Region

#Region "4-2پیشرفت تحصیلی فرم و کارنامه تحلیلی تطبیقی"
    ''' <summary>
    ''' DD has the same 35-member shape as D. The two groups are separate properties, so assigning
    ''' one never changes the other, even though the names differ only by the doubled letter.
    ''' </summary>
    Public Property DD1 As Boolean?

    Public Property DD2 As Integer?

    Public Property DD3 As Integer?

    Public Property DD4 As Integer?

    Public Property DD5 As Integer?

    Public Property DD6 As Boolean?

    Public Property DD7 As Integer?

    Public Property DD8 As Integer?

    Public Property DD9 As Integer?

    Public Property DD10 As Integer?

    Public Property DD11 As Boolean?

    Public Property DD12 As Integer?

    Public Property DD13 As Integer?

    Public Property DD14 As Integer?

    Public Property DD15 As Integer?

    Public Property DD16 As Boolean?

    Public Property DD17 As Integer?

    Public Property DD18 As Integer?

    Public Property DD19 As Integer?

    Public Property DD20 As Integer?

    Public Property DD21 As Boolean?

    Public Property DD22 As Integer?

    Public Property DD23 As Integer?

    Public Property DD24 As Integer?

    Public Property DD25 As Integer?

    Public Property DD26 As Boolean?

    Public Property DD27 As Integer?

    Public Property DD28 As Integer?

    Public Property DD29 As Integer?

    Public Property DD30 As Integer?

    Public Property DD31 As Boolean?

    Public Property DD32 As Integer?

    Public Property DD33 As Integer?

    Public Property DD34 As Integer?

    Public Property DD35 As Integer?

#End Region

#Region "5لیست نمرات گروه تحلیلی پایه ششم"
    ''' <summary>
    ''' V runs to 40 members in eight blocks, with its last flag at V36 (36 mod 5 = 1) and its last
    ''' integer at V40.
    ''' </summary>
    Public Property V1 As Boolean?

    Public Property V2 As Integer?

    Public Property V3 As Integer?

    Public Property V4 As Integer?

    Public Property V5 As Integer?

    Public Property V6 As Boolean?

    Public Property V7 As Integer?

    Public Property V8 As Integer?

    Public Property V9 As Integer?

    Public Property V10 As Integer?

    Public Property V11 As Boolean?

    Public Property V12 As Integer?

    Public Property V13 As Integer?

    Public Property V14 As Integer?

    Public Property V15 As Integer?

    Public Property V16 As Boolean?

    Public Property V17 As Integer?

    Public Property V18 As Integer?

    Public Property V19 As Integer?

    Public Property V20 As Integer?

    Public Property V21 As Boolean?

    Public Property V22 As Integer?

    Public Property V23 As Integer?

    Public Property V24 As Integer?

    Public Property V25 As Integer?

    Public Property V26 As Boolean?

    Public Property V27 As Integer?

    Public Property V28 As Integer?

    Public Property V29 As Integer?

    Public Property V30 As Integer?

    Public Property V31 As Boolean?

    Public Property V32 As Integer?

    Public Property V33 As Integer?

    Public Property V34 As Integer?

    Public Property V35 As Integer?

    Public Property V36 As Boolean?

    Public Property V37 As Integer?

    Public Property V38 As Integer?

    Public Property V39 As Integer?

    Public Property V40 As Integer?

#End Region

#Region "6گزارش آمار کلاسی توصیفی"
    ''' <summary>
    ''' K repeats the 35-member shape of D and DD, with flags at K1, K6, K11, K16, K21, K26 and K31.
    ''' </summary>
    Public Property K1 As Boolean?

    Public Property K2 As Integer?

    Public Property K3 As Integer?

    Public Property K4 As Integer?

    Public Property K5 As Integer?

    Public Property K6 As Boolean?

    Public Property K7 As Integer?

    Public Property K8 As Integer?

    Public Property K9 As Integer?

    Public Property K10 As Integer?

    Public Property K11 As Boolean?

    Public Property K12 As Integer?

    Public Property K13 As Integer?

    Public Property K14 As Integer?

    Public Property K15 As Integer?

    Public Property K16 As Boolean?

    Public Property K17 As Integer?

    Public Property K18 As Integer?

    Public Property K19 As Integer?

    Public Property K20 As Integer?

    Public Property K21 As Boolean?

    Public Property K22 As Integer?

    Public Property K23 As Integer?

    Public Property K24 As Integer?

    Public Property K25 As Integer?

    Public Property K26 As Boolean?

    Public Property K27 As Integer?

    Public Property K28 As Integer?

    Public Property K29 As Integer?

    Public Property K30 As Integer?

    Public Property K31 As Boolean?

    Public Property K32 As Integer?

    Public Property K33 As Integer?

    Public Property K34 As Integer?

    Public Property K35 As Integer?

#End Region

#Region "7گزارش آمار کلاسی بابهره علمی"
    ''' <summary>
    ''' C is the shortest group apart from BB: two blocks, with flags C1 and C6 and integers C2 to
    ''' C5 and C7 to C10.
    ''' </summary>
    Public Property C1 As Boolean?

    Public Property C2 As Integer?

    Public Property C3 As Integer?

    Public Property C4 As Integer?

    Public Property C5 As Integer?

    Public Property C6 As Boolean?

    Public Property C7 As Integer?

    Public Property C8 As Integer?

    Public Property C9 As Integer?

    Public Property C10 As Integer?

#End Region

#Region "8گزارش آمار کلاسی نهایی"
    ''' <summary>
    ''' M is the largest group, with 60 members. Its flags sit at M1, M6 and so on up to M46, and
    ''' then at M56, so the n mod 5 = 1 rule holds up to M46 but not at M51.
    ''' </summary>
    Public Property M1 As Boolean?

    Public Property M2 As Integer?

    Public Property M3 As Integer?

    Public Property M4 As Integer?

    Public Property M5 As Integer?

    Public Property M6 As Boolean?

    Public Property M7 As Integer?

    Public Property M8 As Integer?

    Public Property M9 As Integer?

    Public Property M10 As Integer?

    Public Property M11 As Boolean?

    Public Property M12 As Integer?

    Public Property M13 As Integer?

    Public Property M14 As Integer?

    Public Property M15 As Integer?

    Public Property M16 As Boolean?

    Public Property M17 As Integer?

    Public Property M18 As Integer?

    Public Property M19 As Integer?

    Public Property M20 As Integer?

    Public Property M21 As Boolean?

    Public Property M22 As Integer?

    Public Property M23 As Integer?

    Public Property M24 As Integer?

    Public Property M25 As Integer?

    Public Property M26 As Boolean?

    Public Property M27 As Integer?

    Public Property M28 As Integer?

    Public Property M29 As Integer?

    Public Property M30 As Integer?

    Public Property M31 As Boolean?

    Public Property M32 As Integer?

    Public Property M33 As Integer?

    Public Property M34 As Integer?

    Public Property M35 As Integer?

    Public Property M36 As Boolean?

    Public Property M37 As Integer?

    Public Property M38 As Integer?

    Public Property M39 As Integer?

    Public Property M40 As Integer?

    Public Property M41 As Boolean?

    Public Property M42 As Integer?

    Public Property M43 As Integer?

    Public Property M44 As Integer?

    Public Property M45 As Integer?

    Public Property M46 As Boolean?

    Public Property M47 As Integer?

    Public Property M48 As Integer?

    Public Property M49 As Integer?

    Public Property M50 As Integer?

    ''' <summary>
    ''' M51 is Integer?, not Boolean?, so M47 to M55 form a run of nine integers after the flag M46.
    ''' Any code that derives a member's type from its position must treat M51 as an exception.
    ''' </summary>
    Public Property M51 As Integer?

    Public Property M52 As Integer?

    Public Property M53 As Integer?

    Public Property M54 As Integer?

    Public Property M55 As Integer?

    ''' <summary>
    ''' M56 starts a regular five-member block again, followed by M57 to M60.
    ''' </summary>
    Public Property M56 As Boolean?

    Public Property M57 As Integer?

    Public Property M58 As Integer?

    Public Property M59 As Integer?

    Public Property M60 As Integer?

#End Region

#Region "9لیست نمرات گروه تحلیلی پایه اول تا پنجم"
    ''' <summary>
    ''' B has 20 members in four blocks, with flags B1, B6, B11 and B16. It is unrelated to BB1 to
    ''' BB5 further down despite the shared letter.
    ''' </summary>
    Public Property B1 As Boolean?

    Public Property B2 As Integer?

    Public Property B3 As Integer?

    Public Property B4 As Integer?

    Public Property B5 As Integer?

    Public Property B6 As Boolean?

    Public Property B7 As Integer?

    Public Property B8 As Integer?

    Public Property B9 As Integer?

    Public Property B10 As Integer?

    Public Property B11 As Boolean?

    Public Property B12 As Integer?

    Public Property B13 As Integer?

    Public Property B14 As Integer?

    Public Property B15 As Integer?

    Public Property B16 As Boolean?

    Public Property B17 As Integer?

    Public Property B18 As Integer?

    Public Property B19 As Integer?

    Public Property B20 As Integer?

#End Region

#Region "10لیست نمرات دیجینا پایه اول تا پنجم"
    ''' <summary>
    ''' S also has 20 members but only three flags, S1, S6 and S11.
    ''' </summary>
    Public Property S1 As Boolean?

    Public Property S2 As Integer?

    Public Property S3 As Integer?

    Public Property S4 As Integer?

    Public Property S5 As Integer?

    Public Property S6 As Boolean?

    Public Property S7 As Integer?

    Public Property S8 As Integer?

    Public Property S9 As Integer?

    Public Property S10 As Integer?

    Public Property S11 As Boolean?

    Public Property S12 As Integer?

    Public Property S13 As Integer?

    Public Property S14 As Integer?

    Public Property S15 As Integer?

    ''' <summary>
    ''' S16 is Integer?, where the five-member pattern would place a flag, so S12 to S20 form one
    ''' run of nine integers. Position-based type mapping needs the same exception here as for M51.
    ''' </summary>
    Public Property S16 As Integer?

    Public Property S17 As Integer?

    Public Property S18 As Integer?

    Public Property S19 As Integer?

    Public Property S20 As Integer?

#End Region

#Region "11لیست نمرات دیجینامسنصا"
    ''' <summary>
    ''' T has 40 members, with flags at T1, T6, T11, T16, T21, T26 and T31. No flag follows T31.
    ''' </summary>
    Public Property T1 As Boolean?

    Public Property T2 As Integer?

    Public Property T3 As Integer?

    Public Property T4 As Integer?

    Public Property T5 As Integer?

    Public Property T6 As Boolean?

    Public Property T7 As Integer?

    Public Property T8 As Integer?

    Public Property T9 As Integer?

    Public Property T10 As Integer?

    Public Property T11 As Boolean?

    Public Property T12 As Integer?

    Public Property T13 As Integer?

    Public Property T14 As Integer?

    Public Property T15 As Integer?

    Public Property T16 As Boolean?

    Public Property T17 As Integer?

    Public Property T18 As Integer?

    Public Property T19 As Integer?

    Public Property T20 As Integer?

    Public Property T21 As Boolean?

    Public Property T22 As Integer?

    Public Property T23 As Integer?

    Public Property T24 As Integer?

    Public Property T25 As Integer?

    Public Property T26 As Boolean?

    Public Property T27 As Integer?

    Public Property T28 As Integer?

    Public Property T29 As Integer?

    Public Property T30 As Integer?

    Public Property T31 As Boolean?

    Public Property T32 As Integer?

    Public Property T33 As Integer?

    Public Property T34 As Integer?

    Public Property T35 As Integer?

    ''' <summary>
    ''' T36 is Integer?, where the pattern would place a flag, so T32 to T40 form one run of nine
    ''' integers that closes the group.
    ''' </summary>
    Public Property T36 As Integer?

    Public Property T37 As Integer?

    Public Property T38 As Integer?

    Public Property T39 As Integer?

    Public Property T40 As Integer?

#End Region

#Region "12لیست نمرات اعزام آزادپیش دبستانی"
    ''' <summary>
    ''' BB is a single block: the flag BB1 followed by the integers BB2 to BB5.
    ''' </summary>
    Public Property BB1 As Boolean?

    Public Property BB2 As Integer?

    Public Property BB3 As Integer?

    Public Property BB4 As Integer?

    Public Property BB5 As Integer?

#End Region

#Region "13لیست نمرات تطبیقی"
    ''' <summary>
    ''' E closes the class with 15 members in three blocks, with flags E1, E6 and E11 and integers
    ''' E2 to E5, E7 to E10 and E12 to E15.
    ''' </summary>
    Public Property E1 As Boolean?

    Public Property E2 As Integer?

    Public Property E3 As Integer?

    Public Property E4 As Integer?

    Public Property E5 As Integer?

    Public Property E6 As Boolean?

    Public Property E7 As Integer?

    Public Property E8 As Integer?

    Public Property E9 As Integer?

    Public Property E10 As Integer?

    Public Property E11 As Boolean?

    Public Property E12 As Integer?

    Public Property E13 As Integer?

    Public Property E14 As Integer?

    Public Property E15 As Integer?

#End Region

End Class
