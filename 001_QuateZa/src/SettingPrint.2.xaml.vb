' Declares the controls of a WPF window as fields, so that other parts of this partial class can
' read and set them. The controls fall into three runs, marked by the prefixes O, F and G. In most
' of each run, a CheckBox is followed by four TextBoxes, and that group of five repeats. Every
' field is WithEvents, so any Handles clause in the class is bound to whichever control the field
' holds at the time. Assigning a new instance to a field moves those handlers to it. Nothing here
' creates the controls, so each field stays Nothing until it is assigned.
Partial Public Class SettingPrint_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach this text box. It comes before the
    ''' first CheckBox of the O run, so it sits outside the pattern of a check box followed by four
    ''' text boxes.
    ''' </summary>
    Friend WithEvents O5 As System.Windows.Controls.TextBox

    ''' <summary>
    ''' Starts the repeating O pattern. This CheckBox and the four TextBoxes after it, O7 to O10,
    ''' make one group, and the same shape recurs at O11, O16 and O21.
    ''' </summary>
    Friend WithEvents O6 As System.Windows.Controls.CheckBox

    Friend WithEvents O7 As System.Windows.Controls.TextBox

    Friend WithEvents O8 As System.Windows.Controls.TextBox

    Friend WithEvents O9 As System.Windows.Controls.TextBox

    Friend WithEvents O10 As System.Windows.Controls.TextBox

    Friend WithEvents O11 As System.Windows.Controls.CheckBox

    Friend WithEvents O12 As System.Windows.Controls.TextBox

    Friend WithEvents O13 As System.Windows.Controls.TextBox

    Friend WithEvents O14 As System.Windows.Controls.TextBox

    Friend WithEvents O15 As System.Windows.Controls.TextBox

    Friend WithEvents O16 As System.Windows.Controls.CheckBox

    Friend WithEvents O17 As System.Windows.Controls.TextBox

    Friend WithEvents O18 As System.Windows.Controls.TextBox

    Friend WithEvents O19 As System.Windows.Controls.TextBox

    Friend WithEvents O20 As System.Windows.Controls.TextBox

    Friend WithEvents O21 As System.Windows.Controls.CheckBox

    Friend WithEvents O22 As System.Windows.Controls.TextBox

    Friend WithEvents O23 As System.Windows.Controls.TextBox

    Friend WithEvents O24 As System.Windows.Controls.TextBox

    Friend WithEvents O25 As System.Windows.Controls.TextBox

    ''' <summary>
    ''' The F run uses the same five-control shape from its first field. Its CheckBoxes are at F1,
    ''' F6, F11, F16, F21 and F26, so its last group closes with F30.
    ''' </summary>
    Friend WithEvents F1 As System.Windows.Controls.CheckBox

    Friend WithEvents F2 As System.Windows.Controls.TextBox

    Friend WithEvents F3 As System.Windows.Controls.TextBox

    Friend WithEvents F4 As System.Windows.Controls.TextBox

    Friend WithEvents F5 As System.Windows.Controls.TextBox

    Friend WithEvents F6 As System.Windows.Controls.CheckBox

    Friend WithEvents F7 As System.Windows.Controls.TextBox

    Friend WithEvents F8 As System.Windows.Controls.TextBox

    Friend WithEvents F9 As System.Windows.Controls.TextBox

    Friend WithEvents F10 As System.Windows.Controls.TextBox

    Friend WithEvents F11 As System.Windows.Controls.CheckBox

    Friend WithEvents F12 As System.Windows.Controls.TextBox

    Friend WithEvents F13 As System.Windows.Controls.TextBox

    Friend WithEvents F14 As System.Windows.Controls.TextBox

    Friend WithEvents F15 As System.Windows.Controls.TextBox

    Friend WithEvents F16 As System.Windows.Controls.CheckBox

    Friend WithEvents F17 As System.Windows.Controls.TextBox

    Friend WithEvents F18 As System.Windows.Controls.TextBox

    Friend WithEvents F19 As System.Windows.Controls.TextBox

    Friend WithEvents F20 As System.Windows.Controls.TextBox

    Friend WithEvents F21 As System.Windows.Controls.CheckBox

    Friend WithEvents F22 As System.Windows.Controls.TextBox

    Friend WithEvents F23 As System.Windows.Controls.TextBox

    Friend WithEvents F24 As System.Windows.Controls.TextBox

    Friend WithEvents F25 As System.Windows.Controls.TextBox

    Friend WithEvents F26 As System.Windows.Controls.CheckBox

    Friend WithEvents F27 As System.Windows.Controls.TextBox

    Friend WithEvents F28 As System.Windows.Controls.TextBox

    Friend WithEvents F29 As System.Windows.Controls.TextBox

    Friend WithEvents F30 As System.Windows.Controls.TextBox

    ''' <summary>
    ''' The G run keeps the shape, with CheckBoxes at G1, G6, G11 and G16, each one followed by its
    ''' TextBoxes.
    ''' </summary>
    Friend WithEvents G1 As System.Windows.Controls.CheckBox

    Friend WithEvents G2 As System.Windows.Controls.TextBox

    Friend WithEvents G3 As System.Windows.Controls.TextBox

    Friend WithEvents G4 As System.Windows.Controls.TextBox

    Friend WithEvents G5 As System.Windows.Controls.TextBox

    Friend WithEvents G6 As System.Windows.Controls.CheckBox

    Friend WithEvents G7 As System.Windows.Controls.TextBox

    Friend WithEvents G8 As System.Windows.Controls.TextBox

    Friend WithEvents G9 As System.Windows.Controls.TextBox

    Friend WithEvents G10 As System.Windows.Controls.TextBox

    Friend WithEvents G11 As System.Windows.Controls.CheckBox

    Friend WithEvents G12 As System.Windows.Controls.TextBox

    Friend WithEvents G13 As System.Windows.Controls.TextBox

    Friend WithEvents G14 As System.Windows.Controls.TextBox

    Friend WithEvents G15 As System.Windows.Controls.TextBox

    Friend WithEvents G16 As System.Windows.Controls.CheckBox

    Friend WithEvents G17 As System.Windows.Controls.TextBox

    Friend WithEvents G18 As System.Windows.Controls.TextBox
End Class
