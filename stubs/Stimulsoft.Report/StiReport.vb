' Stand-in for Stimulsoft.Report.StiReport and its options (Stimulsoft's report engine, not served by any
' registry). There is no engine behind it: the report keeps the template path, the variables, the data
' and the component settings that the print code gives it, compiles nothing and shows nothing.
Imports System.Collections.Generic
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Namespace Stimulsoft.Report
    Public Enum StiReportUnitType
        Millimeters
    End Enum

    Public Enum StiReportLanguageType
        CSharp
    End Enum

    Public Class StiReport
        Private ReadOnly _variables As New Dictionary(Of String, Object)
        Private ReadOnly _components As New Dictionary(Of String, StiComponent)
        ''' <summary>The template given to Load; the stand-in does not read it.</summary>
        Private _reportFile As String

        Public ReadOnly Property Dictionary As New StiDictionary()
        Public ReadOnly Property Pages As New StiPagesCollection()
        Public Property ReportUnit As StiReportUnitType
        Public Property ScriptLanguage As StiReportLanguageType

        ''' <summary>The report's variables by name.</summary>
        Default Public Property Item(name As String) As Object
            Get
                Dim value As Object = Nothing
                _variables.TryGetValue(name, value)
                Return value
            End Get
            Set(value As Object)
                _variables(name) = value
            End Set
        End Property

        Public Sub Load(path As String)
            _reportFile = path
        End Sub

        ''' <summary>The template's component of that name; the stand-in makes a text box the first
        ''' time a name is asked for and hands the same one back after.</summary>
        Public Function GetComponentByName(name As String) As StiComponent
            Dim component As StiComponent = Nothing
            If Not _components.TryGetValue(name, component) Then
                component = New StiText() With {.Name = name}
                _components(name) = component
            End If
            Return component
        End Function

        Public Function GetReportAssemblyCacheName() As String
            Return IO.Path.GetFileNameWithoutExtension(If(_reportFile, "Report")) & ".dll"
        End Function

        ''' <summary>A report from a compiled cache; the stand-in writes no cache, so this gives an empty report.</summary>
        Public Shared Function GetReportFromAssembly(path As String, Optional loadReferencedAssemblies As Boolean = False) As StiReport
            Return New StiReport()
        End Function

        ''' <summary>The engine compiles the template here (into outputPath when given); the stand-in writes nothing.</summary>
        Public Sub Compile(Optional outputPath As String = Nothing)
        End Sub

        ''' <summary>Registers the data source name used by the template's bands.</summary>
        Public Sub RegData(name As String, data As Object)
            Dictionary.DataSources(name) = data
        End Sub

        Public Sub Render(showProgress As Boolean)
        End Sub

        ''' <summary>The engine opens its viewer here; the stand-in has none and shows nothing.</summary>
        Public Sub Show(Optional dialogWindow As Boolean = False)
        End Sub
    End Class

    ''' <summary>The engine's process-wide settings.</summary>
    Public NotInheritable Class StiOptions
        Public NotInheritable Class Viewer
            Public NotInheritable Class Windows
                Public Shared Property ShowPrintButton As Boolean = True
                Public Shared Property ShowOpenButton As Boolean = True
                Public Shared Property ShowSaveButton As Boolean = True
                Public Shared Property ShowBookmarksPanel As Boolean = True
                Public Shared Property ShowSendEMailButton As Boolean = True
                Public Shared Property ShowSendEMailDocumentFileButton As Boolean = True
            End Class
        End Class

        Public NotInheritable Class Localization
            ''' <summary>The engine reads its texts from the file here; the stand-in shows none.</summary>
            Public Shared Sub Load(fileName As String)
            End Sub
        End Class
    End Class
End Namespace

Namespace Stimulsoft.Report.Dictionary
    Public Class StiDictionary
        ''' <summary>The data registered with StiReport.RegData, by name.</summary>
        Public ReadOnly Property DataSources As New Dictionary(Of String, Object)

        ''' <summary>The engine fits the template's dictionary to the registered data here.</summary>
        Public Sub Synchronize()
        End Sub
    End Class
End Namespace
