' Stand-in for the Stimulsoft.Report.Components types of Stimulsoft's report engine (not served by any
' registry) that the print code reads, sets and builds: each keeps the settings it is given.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Printing
Imports Stimulsoft.Base.Drawing

Namespace Stimulsoft.Report.Components
    Public Class StiComponent
        Public Property Name As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double
        Public Property Height As Double
    End Class

    Public Class StiContainer
        Inherits StiComponent

        Public ReadOnly Property Components As New List(Of StiComponent)
    End Class

    Public Class StiPanel
        Inherits StiContainer

        Public Property RightToLeft As Boolean
    End Class

    Public Enum StiPageOrientation
        Landscape
    End Enum

    Public Class StiPage
        Inherits StiPanel

        Public Property PaperSize As PaperKind
        Public Property Orientation As StiPageOrientation
        Public Property SegmentPerWidth As Integer
    End Class

    ''' <summary>A report's pages; a report starts with one.</summary>
    Public Class StiPagesCollection
        Public ReadOnly Property Items As New List(Of StiPage) From {New StiPage()}

        Default Public ReadOnly Property Item(index As Integer) As StiPage
            Get
                Return Items(index)
            End Get
        End Property
    End Class

    Public Class StiHeaderBand
        Inherits StiContainer
    End Class

    Public Class StiDataBand
        Inherits StiContainer

        Public Property DataSourceName As String
    End Class

    ''' <summary>The text of a text box, as the expression the engine evaluates.</summary>
    Public Class StiExpression
        Public Property Value As String

        Public Shared Widening Operator CType(value As String) As StiExpression
            Return New StiExpression() With {.Value = value}
        End Operator
    End Class

    Public Class StiSimpleText
        Inherits StiComponent

        Public Property Text As New StiExpression()
    End Class

    Public Enum StiFilterItem
        Expression
    End Enum

    Public Class StiCondition
        Public Property Expression As String
        Public Property Item As StiFilterItem
        Public Property Font As Font
    End Class

    Public Class StiText
        Inherits StiSimpleText

        Public Sub New()
        End Sub

        Public Sub New(rectangle As RectangleD)
            Left = rectangle.X
            Top = rectangle.Y
            Width = rectangle.Width
            Height = rectangle.Height
        End Sub

        Public Property Font As Font
        Public Property HorAlignment As StiTextHorAlignment
        Public ReadOnly Property Border As New StiBorder()
        Public ReadOnly Property Conditions As New List(Of StiCondition)
    End Class
End Namespace

Namespace Stimulsoft.Report.CodeDom
    Public NotInheritable Class StiCodeDomSerializator
        ''' <summary>The name made fit for the report's code: each character other than a letter, a digit or
        ''' "_" becomes "_".</summary>
        Public Shared Function ReplaceSymbols(name As String) As String
            Dim chars As Char() = name.ToCharArray()
            For i As Integer = 0 To chars.Length - 1
                If Not (Char.IsLetterOrDigit(chars(i)) OrElse chars(i) = "_"c) Then chars(i) = "_"c
            Next
            Return New String(chars)
        End Function
    End Class
End Namespace
