' Holds the shared state and control references of a WPF window: a QuateZaEntities context, a
' JntNum2Text.Num2Text instance, identifiers for the record being worked on, a bank of Decimal
' running values, and Friend WithEvents fields for each named control. The controls run from a
' busy indicator and two date, time and text input sets, through radio buttons and labelled groups
' of check boxes, to a grid and action buttons. The class declares fields only and no methods, so
' handlers on the window share these fields as their common state. Every reference field starts as
' Nothing, so any handler that reads a control must run after the window's content has been
' connected to these fields.
Imports System.Windows.Controls
Imports System.ServiceModel.Dispatcher
Imports Stimulsoft.Report.Components
Imports System.Windows.Media.Animation
Imports MD.PersianDateTime.Standard
Imports QuateZa.Notifications.Wpf.Core
Imports QuateZa.Notifications.Wpf.Core.Controls
Imports System.Windows.Markup

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Brisano_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' One context held at window level lets all members share a single instance; it is Nothing
    ''' until assigned, so any query through it must come after its creation.
    ''' </summary>
    Private dbx As QuateZaEntities
    ''' <summary>
    ''' Declared with Dim inside a class, so it is Private; it stays Nothing until an instance is
    ''' created and assigned.
    ''' </summary>
    Dim CNV As JntNum2Text.Num2Text
    ''' <summary>
    ''' Typed as Object, so member calls on it are late bound under Option Strict Off and fail only
    ''' at run time if the member does not exist; under Option Strict On it must be cast first.
    ''' </summary>
    Dim kala1 As Object
    ''' <summary>
    ''' Starts as Nothing, so calling a String method on it before it is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Dim Empid As String
    ''' <summary>
    ''' A Long field starts at 0, so a zero here cannot be told apart from an unassigned id unless 0
    ''' is never a valid key; the same holds for itemid below.
    ''' </summary>
    Dim kalatrkid As Long
    Dim itemid As Long
    ''' <summary>
    ''' Unlike the two Long ids above, this one is Object, so it can hold Nothing or a boxed number;
    ''' comparing it with Is tests the reference, while = under late binding compares the boxed
    ''' values.
    ''' </summary>
    Dim kalaInstanceid As Object
    ''' <summary>
    ''' Decimal keeps base-ten fractions exact, so a running total does not drift as Double would;
    ''' it starts at 0D and keeps its value between uses unless it is reset, and sums past about
    ''' 7.9E28 throw OverflowException.
    ''' </summary>
    Dim NazafatKol As Decimal
    ''' <summary>
    ''' Barg1 to Barg12 and Barg14 to Barg18 are seventeen separate Decimal fields, not an array, so
    ''' any code that clears or totals them must name each field; each starts at 0D.
    ''' </summary>
    Dim Barg1 As Decimal
    Dim Barg2 As Decimal
    Dim Barg3 As Decimal
    Dim Barg4 As Decimal
    Dim Barg5 As Decimal
    Dim Barg6 As Decimal
    Dim Barg7 As Decimal
    Dim Barg8 As Decimal
    Dim Barg9 As Decimal
    Dim Barg10 As Decimal
    Dim Barg11 As Decimal
    Dim Barg12 As Decimal
    ''' <summary>
    ''' The numbered series resumes here at 14 and runs to 18, so a loop over index numbers would
    ''' not line up with these fields one to one.
    ''' </summary>
    Dim Barg14 As Decimal
    Dim Barg15 As Decimal
    Dim Barg16 As Decimal
    Dim Barg17 As Decimal
    Dim Barg18 As Decimal

    ''' <summary>
    ''' Setting IsBusy on this Xceed control overlays its content with a busy display; the overlay
    ''' can only repaint while the UI thread is free, so long work has to run off that thread for it
    ''' to appear.
    ''' </summary>
    Friend WithEvents busyIndicator As Xceed.Wpf.Toolkit.BusyIndicator

    Friend WithEvents ss As System.Windows.Controls.ScrollViewer

    ''' <summary>
    ''' This DatePicker comes from the Microsoft.Windows.Controls toolkit, not the built-in WPF one;
    ''' its SelectedDate is a nullable DateTime, so an untouched picker gives Nothing and must be
    ''' checked before use.
    ''' </summary>
    Friend WithEvents txtTarikhAz As Microsoft.Windows.Controls.DatePicker

    ''' <summary>
    ''' The Xceed TimePicker's Value is a nullable DateTime that carries a date as well as a clock
    ''' time, so reading only TimeOfDay is needed when just the time is wanted.
    ''' </summary>
    Friend WithEvents txtSaatAz As Xceed.Wpf.Toolkit.TimePicker

    ''' <summary>
    ''' TextBox.Text is always a String, so any numeric use needs TryParse or a conversion that
    ''' throws on text that is not a number.
    ''' </summary>
    Friend WithEvents txtSh1 As System.Windows.Controls.TextBox

    ''' <summary>
    ''' This second date, time and text set mirrors the first. Nothing in the control types forces
    ''' this set to hold a later moment than the first, so any ordering check has to be made where
    ''' the values are read.
    ''' </summary>
    Friend WithEvents txtTarikhTa As Microsoft.Windows.Controls.DatePicker

    Friend WithEvents txtSaatTa As Xceed.Wpf.Toolkit.TimePicker

    Friend WithEvents txtSh2 As System.Windows.Controls.TextBox

    ''' <summary>
    ''' Because the field is WithEvents, a method declared with Handles btnload.Click receives its
    ''' clicks, and assigning a different Button to the field moves that subscription to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents btnload As System.Windows.Controls.Button

    ''' <summary>
    ''' Q1 to Q15 are fifteen RadioButtons. WPF unchecks a radio button only against others with the
    ''' same GroupName or the same parent panel, and IsChecked is a nullable Boolean, so a test
    ''' should compare it with True.
    ''' </summary>
    Friend WithEvents Q1 As System.Windows.Controls.RadioButton

    Friend WithEvents Q2 As System.Windows.Controls.RadioButton

    Friend WithEvents Q3 As System.Windows.Controls.RadioButton

    Friend WithEvents Q4 As System.Windows.Controls.RadioButton

    Friend WithEvents Q5 As System.Windows.Controls.RadioButton

    Friend WithEvents Q6 As System.Windows.Controls.RadioButton

    Friend WithEvents Q7 As System.Windows.Controls.RadioButton

    Friend WithEvents Q8 As System.Windows.Controls.RadioButton

    Friend WithEvents Q9 As System.Windows.Controls.RadioButton

    Friend WithEvents Q10 As System.Windows.Controls.RadioButton

    Friend WithEvents Q11 As System.Windows.Controls.RadioButton

    Friend WithEvents Q12 As System.Windows.Controls.RadioButton

    Friend WithEvents Q13 As System.Windows.Controls.RadioButton

    Friend WithEvents Q14 As System.Windows.Controls.RadioButton

    Friend WithEvents Q15 As System.Windows.Controls.RadioButton

    Friend WithEvents O As System.Windows.Controls.Label

    Friend WithEvents OO As System.Windows.Controls.Label

    ''' <summary>
    ''' O1 to O30 are check boxes. Only O1 to O9, O16, O17 and O28 have a text box named with a
    ''' trailing t, so code that reads text beside a ticked box must not assume one exists for the
    ''' others.
    ''' </summary>
    Friend WithEvents O1 As System.Windows.Controls.CheckBox

    Friend WithEvents O1t As System.Windows.Controls.TextBox

    Friend WithEvents O2 As System.Windows.Controls.CheckBox

    Friend WithEvents O2t As System.Windows.Controls.TextBox

    Friend WithEvents O3 As System.Windows.Controls.CheckBox

    Friend WithEvents O3t As System.Windows.Controls.TextBox

    Friend WithEvents O4 As System.Windows.Controls.CheckBox

    Friend WithEvents O4t As System.Windows.Controls.TextBox

    Friend WithEvents O5 As System.Windows.Controls.CheckBox

    Friend WithEvents O5t As System.Windows.Controls.TextBox

    Friend WithEvents O6 As System.Windows.Controls.CheckBox

    Friend WithEvents O6t As System.Windows.Controls.TextBox

    Friend WithEvents O7 As System.Windows.Controls.CheckBox

    Friend WithEvents O7t As System.Windows.Controls.TextBox

    Friend WithEvents O8 As System.Windows.Controls.CheckBox

    Friend WithEvents O8t As System.Windows.Controls.TextBox

    Friend WithEvents O9 As System.Windows.Controls.CheckBox

    Friend WithEvents O9t As System.Windows.Controls.TextBox

    Friend WithEvents O10 As System.Windows.Controls.CheckBox

    Friend WithEvents O11 As System.Windows.Controls.CheckBox

    Friend WithEvents O12 As System.Windows.Controls.CheckBox

    Friend WithEvents O13 As System.Windows.Controls.CheckBox

    Friend WithEvents O14 As System.Windows.Controls.CheckBox

    Friend WithEvents O15 As System.Windows.Controls.CheckBox

    Friend WithEvents O16 As System.Windows.Controls.CheckBox

    Friend WithEvents O16t As System.Windows.Controls.TextBox

    Friend WithEvents O17 As System.Windows.Controls.CheckBox

    Friend WithEvents O17t As System.Windows.Controls.TextBox

    Friend WithEvents O18 As System.Windows.Controls.CheckBox

    Friend WithEvents O19 As System.Windows.Controls.CheckBox

    Friend WithEvents O20 As System.Windows.Controls.CheckBox

    Friend WithEvents O21 As System.Windows.Controls.CheckBox

    Friend WithEvents O22 As System.Windows.Controls.CheckBox

    Friend WithEvents O23 As System.Windows.Controls.CheckBox

    Friend WithEvents O24 As System.Windows.Controls.CheckBox

    Friend WithEvents O25 As System.Windows.Controls.CheckBox

    Friend WithEvents O26 As System.Windows.Controls.CheckBox

    Friend WithEvents O27 As System.Windows.Controls.CheckBox

    Friend WithEvents O28 As System.Windows.Controls.CheckBox

    Friend WithEvents O28t As System.Windows.Controls.TextBox

    Friend WithEvents O29 As System.Windows.Controls.CheckBox

    Friend WithEvents O30 As System.Windows.Controls.CheckBox

    Friend WithEvents D As System.Windows.Controls.Label

    Friend WithEvents DD As System.Windows.Controls.Label

    ''' <summary>
    ''' D1 to D21 follow the same pattern. D1 to D8 and D11 to D18 have a text box with a trailing
    ''' t, while D9, D10 and D19 to D21 have none.
    ''' </summary>
    Friend WithEvents D1 As System.Windows.Controls.CheckBox

    Friend WithEvents D1t As System.Windows.Controls.TextBox

    Friend WithEvents D2 As System.Windows.Controls.CheckBox

    Friend WithEvents D2t As System.Windows.Controls.TextBox

    Friend WithEvents D3 As System.Windows.Controls.CheckBox

    Friend WithEvents D3t As System.Windows.Controls.TextBox

    Friend WithEvents D4 As System.Windows.Controls.CheckBox

    Friend WithEvents D4t As System.Windows.Controls.TextBox

    Friend WithEvents D5 As System.Windows.Controls.CheckBox

    Friend WithEvents D5t As System.Windows.Controls.TextBox

    Friend WithEvents D6 As System.Windows.Controls.CheckBox

    Friend WithEvents D6t As System.Windows.Controls.TextBox

    Friend WithEvents D7 As System.Windows.Controls.CheckBox

    Friend WithEvents D7t As System.Windows.Controls.TextBox

    Friend WithEvents D8 As System.Windows.Controls.CheckBox

    Friend WithEvents D8t As System.Windows.Controls.TextBox

    Friend WithEvents D9 As System.Windows.Controls.CheckBox

    Friend WithEvents D10 As System.Windows.Controls.CheckBox

    Friend WithEvents D11 As System.Windows.Controls.CheckBox

    Friend WithEvents D11t As System.Windows.Controls.TextBox

    Friend WithEvents D12 As System.Windows.Controls.CheckBox

    Friend WithEvents D12t As System.Windows.Controls.TextBox

    Friend WithEvents D13 As System.Windows.Controls.CheckBox

    Friend WithEvents D13t As System.Windows.Controls.TextBox

    Friend WithEvents D14 As System.Windows.Controls.CheckBox

    Friend WithEvents D14t As System.Windows.Controls.TextBox

    Friend WithEvents D15 As System.Windows.Controls.CheckBox

    Friend WithEvents D15t As System.Windows.Controls.TextBox

    Friend WithEvents D16 As System.Windows.Controls.CheckBox

    Friend WithEvents D16t As System.Windows.Controls.TextBox

    Friend WithEvents D17 As System.Windows.Controls.CheckBox

    Friend WithEvents D17t As System.Windows.Controls.TextBox

    Friend WithEvents D18 As System.Windows.Controls.CheckBox

    Friend WithEvents D18t As System.Windows.Controls.TextBox

    Friend WithEvents D19 As System.Windows.Controls.CheckBox

    Friend WithEvents D20 As System.Windows.Controls.CheckBox

    Friend WithEvents D21 As System.Windows.Controls.CheckBox

    Friend WithEvents V As System.Windows.Controls.Label

    Friend WithEvents VV As System.Windows.Controls.Label

    ''' <summary>
    ''' V1 to V19 follow the same pattern, but here only V1 to V9 and V17 have a trailing-t text
    ''' box.
    ''' </summary>
    Friend WithEvents V1 As System.Windows.Controls.CheckBox

    Friend WithEvents V1t As System.Windows.Controls.TextBox

    Friend WithEvents V2 As System.Windows.Controls.CheckBox

    Friend WithEvents V2t As System.Windows.Controls.TextBox

    Friend WithEvents V3 As System.Windows.Controls.CheckBox

    Friend WithEvents V3t As System.Windows.Controls.TextBox

    Friend WithEvents V4 As System.Windows.Controls.CheckBox

    Friend WithEvents V4t As System.Windows.Controls.TextBox

    Friend WithEvents V5 As System.Windows.Controls.CheckBox

    Friend WithEvents V5t As System.Windows.Controls.TextBox

    Friend WithEvents V6 As System.Windows.Controls.CheckBox

    Friend WithEvents V6t As System.Windows.Controls.TextBox

    Friend WithEvents V7 As System.Windows.Controls.CheckBox

    Friend WithEvents V7t As System.Windows.Controls.TextBox

    Friend WithEvents V8 As System.Windows.Controls.CheckBox

    Friend WithEvents V8t As System.Windows.Controls.TextBox

    Friend WithEvents V9 As System.Windows.Controls.CheckBox

    Friend WithEvents V9t As System.Windows.Controls.TextBox

    Friend WithEvents V10 As System.Windows.Controls.CheckBox

    Friend WithEvents V11 As System.Windows.Controls.CheckBox

    Friend WithEvents V12 As System.Windows.Controls.CheckBox

    Friend WithEvents V13 As System.Windows.Controls.CheckBox

    Friend WithEvents V14 As System.Windows.Controls.CheckBox

    Friend WithEvents V15 As System.Windows.Controls.CheckBox

    Friend WithEvents V16 As System.Windows.Controls.CheckBox

    Friend WithEvents V17 As System.Windows.Controls.CheckBox

    Friend WithEvents V17t As System.Windows.Controls.TextBox

    Friend WithEvents V18 As System.Windows.Controls.CheckBox

    Friend WithEvents V19 As System.Windows.Controls.CheckBox

    Friend WithEvents F As System.Windows.Controls.Label

    Friend WithEvents FF As System.Windows.Controls.Label

    ''' <summary>
    ''' Every F check box from F1 to F10 has its own trailing-t text box, unlike the sparser groups
    ''' above.
    ''' </summary>
    Friend WithEvents F1 As System.Windows.Controls.CheckBox

    Friend WithEvents F1t As System.Windows.Controls.TextBox

    Friend WithEvents F2 As System.Windows.Controls.CheckBox

    Friend WithEvents F2t As System.Windows.Controls.TextBox

    Friend WithEvents F3 As System.Windows.Controls.CheckBox

    Friend WithEvents F3t As System.Windows.Controls.TextBox

    Friend WithEvents F4 As System.Windows.Controls.CheckBox

    Friend WithEvents F4t As System.Windows.Controls.TextBox

    Friend WithEvents F5 As System.Windows.Controls.CheckBox

    Friend WithEvents F5t As System.Windows.Controls.TextBox

    Friend WithEvents F6 As System.Windows.Controls.CheckBox

    Friend WithEvents F6t As System.Windows.Controls.TextBox

    Friend WithEvents F7 As System.Windows.Controls.CheckBox

    Friend WithEvents F7t As System.Windows.Controls.TextBox

    Friend WithEvents F8 As System.Windows.Controls.CheckBox

    Friend WithEvents F8t As System.Windows.Controls.TextBox

    Friend WithEvents F9 As System.Windows.Controls.CheckBox

    Friend WithEvents F9t As System.Windows.Controls.TextBox

    Friend WithEvents F10 As System.Windows.Controls.CheckBox

    Friend WithEvents F10t As System.Windows.Controls.TextBox

    ''' <summary>
    ''' SelectedItem is Nothing until a choice is made or set in code, so reads of this ComboBox
    ''' must handle that case before using the value.
    ''' </summary>
    Friend WithEvents girandecombo As System.Windows.Controls.ComboBox

    Friend WithEvents G As System.Windows.Controls.Label

    Friend WithEvents GG As System.Windows.Controls.Label

    ''' <summary>
    ''' G1 to G10 pair every check box with a trailing-t text box, as the F group does.
    ''' </summary>
    Friend WithEvents G1 As System.Windows.Controls.CheckBox

    Friend WithEvents G1t As System.Windows.Controls.TextBox

    Friend WithEvents G2 As System.Windows.Controls.CheckBox

    Friend WithEvents G2t As System.Windows.Controls.TextBox

    Friend WithEvents G3 As System.Windows.Controls.CheckBox

    Friend WithEvents G3t As System.Windows.Controls.TextBox

    Friend WithEvents G4 As System.Windows.Controls.CheckBox

    Friend WithEvents G4t As System.Windows.Controls.TextBox

    Friend WithEvents G5 As System.Windows.Controls.CheckBox

    Friend WithEvents G5t As System.Windows.Controls.TextBox

    Friend WithEvents G6 As System.Windows.Controls.CheckBox

    Friend WithEvents G6t As System.Windows.Controls.TextBox

    Friend WithEvents G7 As System.Windows.Controls.CheckBox

    Friend WithEvents G7t As System.Windows.Controls.TextBox

    Friend WithEvents G8 As System.Windows.Controls.CheckBox

    Friend WithEvents G8t As System.Windows.Controls.TextBox

    Friend WithEvents G9 As System.Windows.Controls.CheckBox

    Friend WithEvents G9t As System.Windows.Controls.TextBox

    Friend WithEvents G10 As System.Windows.Controls.CheckBox

    Friend WithEvents G10t As System.Windows.Controls.TextBox

    Friend WithEvents K As System.Windows.Controls.Label

    Friend WithEvents KK As System.Windows.Controls.Label

    ''' <summary>
    ''' K1 to K23 pair irregularly. K4, K5, K8, K9 and K14 to K16 have no trailing-t text box, and
    ''' the rest do.
    ''' </summary>
    Friend WithEvents K1 As System.Windows.Controls.CheckBox

    Friend WithEvents K1t As System.Windows.Controls.TextBox

    Friend WithEvents K2 As System.Windows.Controls.CheckBox

    Friend WithEvents K2t As System.Windows.Controls.TextBox

    Friend WithEvents K3 As System.Windows.Controls.CheckBox

    Friend WithEvents K3t As System.Windows.Controls.TextBox

    Friend WithEvents K4 As System.Windows.Controls.CheckBox

    Friend WithEvents K5 As System.Windows.Controls.CheckBox

    Friend WithEvents K6 As System.Windows.Controls.CheckBox

    Friend WithEvents K6t As System.Windows.Controls.TextBox

    Friend WithEvents K7 As System.Windows.Controls.CheckBox

    Friend WithEvents K7t As System.Windows.Controls.TextBox

    Friend WithEvents K8 As System.Windows.Controls.CheckBox

    Friend WithEvents K9 As System.Windows.Controls.CheckBox

    Friend WithEvents K10 As System.Windows.Controls.CheckBox

    Friend WithEvents K10t As System.Windows.Controls.TextBox

    Friend WithEvents K11 As System.Windows.Controls.CheckBox

    Friend WithEvents K11t As System.Windows.Controls.TextBox

    Friend WithEvents K12 As System.Windows.Controls.CheckBox

    Friend WithEvents K12t As System.Windows.Controls.TextBox

    Friend WithEvents K13 As System.Windows.Controls.CheckBox

    Friend WithEvents K13t As System.Windows.Controls.TextBox

    Friend WithEvents K14 As System.Windows.Controls.CheckBox

    Friend WithEvents K15 As System.Windows.Controls.CheckBox

    Friend WithEvents K16 As System.Windows.Controls.CheckBox

    Friend WithEvents K17 As System.Windows.Controls.CheckBox

    Friend WithEvents K17t As System.Windows.Controls.TextBox

    Friend WithEvents K18 As System.Windows.Controls.CheckBox

    Friend WithEvents K18t As System.Windows.Controls.TextBox

    Friend WithEvents K19 As System.Windows.Controls.CheckBox

    Friend WithEvents K19t As System.Windows.Controls.TextBox

    Friend WithEvents K20 As System.Windows.Controls.CheckBox

    Friend WithEvents K20t As System.Windows.Controls.TextBox

    Friend WithEvents K21 As System.Windows.Controls.CheckBox

    Friend WithEvents K21t As System.Windows.Controls.TextBox

    Friend WithEvents K22 As System.Windows.Controls.CheckBox

    Friend WithEvents K22t As System.Windows.Controls.TextBox

    Friend WithEvents K23 As System.Windows.Controls.CheckBox

    Friend WithEvents K23t As System.Windows.Controls.TextBox

    Friend WithEvents M As System.Windows.Controls.Label

    ''' <summary>
    ''' M1 to M36 form the largest group and sit under a single label with no doubled partner,
    ''' unlike the other groups; M34 is the only one with a trailing-t text box.
    ''' </summary>
    Friend WithEvents M1 As System.Windows.Controls.CheckBox

    Friend WithEvents M2 As System.Windows.Controls.CheckBox

    Friend WithEvents M3 As System.Windows.Controls.CheckBox

    Friend WithEvents M4 As System.Windows.Controls.CheckBox

    Friend WithEvents M5 As System.Windows.Controls.CheckBox

    Friend WithEvents M6 As System.Windows.Controls.CheckBox

    Friend WithEvents M7 As System.Windows.Controls.CheckBox

    Friend WithEvents M8 As System.Windows.Controls.CheckBox

    Friend WithEvents M9 As System.Windows.Controls.CheckBox

    Friend WithEvents M10 As System.Windows.Controls.CheckBox

    Friend WithEvents M11 As System.Windows.Controls.CheckBox

    Friend WithEvents M12 As System.Windows.Controls.CheckBox

    Friend WithEvents M13 As System.Windows.Controls.CheckBox

    Friend WithEvents M14 As System.Windows.Controls.CheckBox

    Friend WithEvents M15 As System.Windows.Controls.CheckBox

    Friend WithEvents M16 As System.Windows.Controls.CheckBox

    Friend WithEvents M17 As System.Windows.Controls.CheckBox

    Friend WithEvents M18 As System.Windows.Controls.CheckBox

    Friend WithEvents M19 As System.Windows.Controls.CheckBox

    Friend WithEvents M20 As System.Windows.Controls.CheckBox

    Friend WithEvents M21 As System.Windows.Controls.CheckBox

    Friend WithEvents M22 As System.Windows.Controls.CheckBox

    Friend WithEvents M23 As System.Windows.Controls.CheckBox

    Friend WithEvents M24 As System.Windows.Controls.CheckBox

    Friend WithEvents M25 As System.Windows.Controls.CheckBox

    Friend WithEvents M26 As System.Windows.Controls.CheckBox

    Friend WithEvents M27 As System.Windows.Controls.CheckBox

    Friend WithEvents M28 As System.Windows.Controls.CheckBox

    Friend WithEvents M29 As System.Windows.Controls.CheckBox

    Friend WithEvents M30 As System.Windows.Controls.CheckBox

    Friend WithEvents M31 As System.Windows.Controls.CheckBox

    Friend WithEvents M32 As System.Windows.Controls.CheckBox

    Friend WithEvents M33 As System.Windows.Controls.CheckBox

    Friend WithEvents M34 As System.Windows.Controls.CheckBox

    Friend WithEvents M34t As System.Windows.Controls.TextBox

    Friend WithEvents M35 As System.Windows.Controls.CheckBox

    Friend WithEvents M36 As System.Windows.Controls.CheckBox

    ''' <summary>
    ''' The four action buttons receive clicks only through a Handles clause on these WithEvents
    ''' fields or through an explicit AddHandler.
    ''' </summary>
    Friend WithEvents btnGrid As System.Windows.Controls.Button

    Friend WithEvents btnPrint As System.Windows.Controls.Button

    Friend WithEvents btnExcel As System.Windows.Controls.Button

    Friend WithEvents btnSave As System.Windows.Controls.Button

    ''' <summary>
    ''' Once ItemsSource is set on this DataGrid, the Items collection becomes read-only, and adding
    ''' to Items directly then throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents datagrid As System.Windows.Controls.DataGrid

    ''' <summary>
    ''' Label.Content is typed Object, so it can show any element or value, not only text.
    ''' </summary>
    Friend WithEvents lblTitle As System.Windows.Controls.Label

    ''' <summary>
    ''' VB resolves identifiers without regard to case, so code may write this name in any casing,
    ''' but a XAML x:Name is matched case-sensitively and must match exactly.
    ''' </summary>
    Friend WithEvents IMGlOADING As System.Windows.Controls.Image

    ''' <summary>
    ''' Image.Source is Nothing until it is set, and an Image with no source draws nothing.
    ''' </summary>
    Friend WithEvents IMGlOADING1 As System.Windows.Controls.Image

End Class
