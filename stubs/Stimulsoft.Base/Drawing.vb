' Stand-in for the Stimulsoft.Base.Drawing types of Stimulsoft's report engine (Stimulsoft.Base, not
' served by any registry) that the print code uses to lay out text boxes: plain values kept as given.

Namespace Stimulsoft.Base.Drawing
    Public Structure RectangleD
        Public ReadOnly X As Double
        Public ReadOnly Y As Double
        Public ReadOnly Width As Double
        Public ReadOnly Height As Double

        Public Sub New(x As Double, y As Double, width As Double, height As Double)
            Me.X = x
            Me.Y = y
            Me.Width = width
            Me.Height = height
        End Sub
    End Structure

    Public Enum StiTextHorAlignment
        Center
    End Enum

    <Flags>
    Public Enum StiBorderSides
        All = 15
    End Enum

    Public Class StiBorder
        Public Property Side As StiBorderSides
    End Class

    Public NotInheritable Class StiAlignValue
        ''' <summary>The value rounded to the nearest step of the grid when aligning is asked for.</summary>
        Public Shared Function AlignToMinGrid(value As Double, gridSize As Double, aligningToGrid As Boolean) As Double
            If Not aligningToGrid OrElse gridSize <= 0 Then Return value
            Return Math.Round(value / gridSize) * gridSize
        End Function
    End Class
End Namespace
