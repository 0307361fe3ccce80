Partial Public Class Barnameh_form
    Inherits System.Windows.Window
    
    
    ''' <summary>
    ''' These fields are filled in when the window's markup is loaded, matched to elements by name.
    ''' Each stays Nothing until then, and renaming a field here needs the same rename in the
    ''' markup. The attribute only hides the unused-field warning that this indirect assignment
    ''' causes.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txttarikhtavaldodshakhshaghighipardakhtkonande As Global.Microsoft.Windows.Controls.DatePicker
    
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Assigning a different object to
    ''' one of these fields moves those handlers to that object, and assigning Nothing detaches
    ''' them.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtcodemellimodiramelsherkatpardakhtkonande As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents btncodemellimodiramelsherkatpardakhtkonandeیvilgirande As Global.System.Windows.Controls.Button
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtmobilemodiramelsherkatpardakhtkonande As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txttarikhtavalodmodiramelsherkatpardakhtkonande As Global.Microsoft.Windows.Controls.DatePicker
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtshenasemellisherkatpardakhtkonande As Global.System.Windows.Controls.TextBox
    
    ''' <summary>
    ''' This name has the same mixed-script spelling as the button above, so copy it rather than
    ''' retyping it.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents btnshenasemellisherkatpardakhtkonandeیvilgirande As Global.System.Windows.Controls.Button
    
    ''' <summary>
    ''' TextBox.Text is always a string, so any sum that uses these charge fields must parse it
    ''' first. A blank or non-numeric entry will not parse.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtKerayePaye As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents btnCalculator As Global.System.Windows.Controls.Button
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents btnTarefeMaghsadi As Global.System.Windows.Controls.Button
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents btnTarefeVazni As Global.System.Windows.Controls.Button
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents btnTonKM As Global.System.Windows.Controls.Button
    
    ''' <summary>
    ''' IsChecked is a nullable Boolean, so a test needs an explicit comparison such as = True
    ''' rather than using it as a plain Boolean.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents ch_kerayeInMaghsad As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtBimeTakmili As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarHaghSazmanKolKeraye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtHaghSazman As Global.System.Windows.Controls.TextBox
    
    ''' <summary>
    ''' This one is a real Label, unlike the lbl_ TextBlocks further down, so it shows whatever is
    ''' put in Content.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents lbl_DarsadHaghSazmanAzKerayePaye As Global.System.Windows.Controls.Label
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarBimeKolKeraye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtMablaghBime As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarArzeshafzoodeKolKeraye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtArzeshafzoodeBime As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarBargiriKolKeraye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtHazineBargiri As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarBaskoolKolKeraye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtHazineBaskool As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarAnbardariKolKeraye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtHazineAnbarDari As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarHazineCodeRahgiriKolKeraye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtHazineCodeRahgiri As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarKhadamatPaye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtHazineKhadamatPaye As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_PishKeraye As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtPishKeraye As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents btnJamKol As Global.System.Windows.Controls.Button
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtJamKol As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_KolKerayeBaKomision As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtKolKerayeBaKomision As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtJamArzeshKala As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtDarsadKomisiomKham As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtMeghdarKomisiomKham As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtMaliatKomisiomKham As Global.System.Windows.Controls.TextBox
    
    ''' <summary>
    ''' Despite the lbl_ prefix this is a TextBlock, so its text goes in Text, not Content.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents lbl_BarTakhBaskollAddTolazemoldaryaft_1 As Global.System.Windows.Controls.TextBlock
    
    ''' <summary>
    ''' This is also a TextBlock, so its text goes in Text.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents lbl_BarTakhBaskollAddTolazemoldaryaft_2 As Global.System.Windows.Controls.TextBlock
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtMablaghLazenaldaryaftDriver As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtMablaghDaryaftiDriver As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtMablaghBedehiDriver As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_BarAtashZa As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_BarTerafiki As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_KerayePasAzResid As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_isreturned As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Ch_AsarMablaghMazadTerafiki As Global.System.Windows.Controls.CheckBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtMablaghMazadTerafiki As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtemails As Global.System.Windows.Controls.TextBox
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents txtOnvanHazineEzafiDriver As Global.System.Windows.Controls.TextBox
    
End Class
