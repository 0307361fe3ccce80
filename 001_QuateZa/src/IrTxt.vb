' The program's hidden SQL pieces and column names that C_Bargir and C_Cites of the main window
' read, which are not in the tree. This module is here only so that its callers compile: it holds
' no text, so every one of them is Nothing.
Friend Module IrTxt
    Friend ReadOnly IrTxt1, IrTxt8, IrTxt10, IrTxt11, IrTxt12, IrTxt13, IrTxt14, IrTxt15, IrTxt24, IrTxt26,
        IrTxt31, IrTxt32, IrTxt33, IrTxt34, IrTxt35, IrTxt36 As String
End Module
