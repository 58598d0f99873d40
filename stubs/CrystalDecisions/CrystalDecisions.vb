' A stand-in for Crystal Reports, which no package registry here serves, so that the DC screen's
' print handlers run. It renders nothing: PrintToPrinter writes what the report was given (the
' report file, the parameters and each data row) as plain text, added to the end of the file
' named by the CrystalPrintFile setting in the program's App.config.
Imports System.Configuration

Namespace CrystalDecisions.ReportSource
    Public Interface IReportSource
    End Interface
End Namespace

Namespace CrystalDecisions.Shared
    Public Enum PaperOrientation
        DefaultPaperOrientation = 0
        Portrait = 1
        Landscape = 2
    End Enum
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class PrintOptions
        Public Property PaperOrientation As CrystalDecisions.Shared.PaperOrientation
    End Class

    Public Class ReportDocument
        Implements CrystalDecisions.ReportSource.IReportSource

        Private sFileName As String
        Private dtSource As DataTable
        Private ReadOnly parameters As New Dictionary(Of String, Object)

        Public ReadOnly Property PrintOptions As New PrintOptions

        Public Sub Load(ByVal filename As String)
            sFileName = filename
        End Sub

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            dtSource = dataTable
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            parameters(name) = val
        End Sub

        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            Dim sb As New Text.StringBuilder
            sb.AppendLine("=== " & sFileName & ", " & nCopies & " copies, " & PrintOptions.PaperOrientation.ToString())
            For Each p In parameters
                sb.AppendLine(p.Key & " = " & Convert.ToString(p.Value))
            Next
            For Each dr As DataRow In dtSource.Rows
                sb.AppendLine(String.Join(" | ", dtSource.Columns.Cast(Of DataColumn).Select(Function(dc) dc.ColumnName & "=" & Convert.ToString(dr(dc)))))
            Next
            IO.File.AppendAllText(ConfigurationManager.AppSettings("CrystalPrintFile"), sb.ToString())
        End Sub
    End Class
End Namespace
