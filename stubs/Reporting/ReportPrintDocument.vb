' Stand-in for PrintReportSample's ReportPrintDocument, which prints a server report straight to the
' default printer. No report server is rebuilt here: it prints the text the ReportViewer stand-in
' shows (server address, report path, parameter values). Where no printer is installed (as under
' Mono here, whose PrintDocument then refuses to print at all) the pages are drawn on A4 bitmaps in
' memory instead, so printing never fails for want of a printer.
Imports System.Drawing
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WinForms

Namespace PrintReportSample

    Public Class ReportPrintDocument
        Inherits PrintDocument

        Private ReadOnly report As ServerReport
        Private lines As List(Of String)
        Private nextLine As Integer

        Public Sub New(serverReport As ServerReport)
            report = serverReport
        End Sub

        Public Shadows Sub Print()
            If PrinterSettings.IsValid Then
                MyBase.Print()
                Return
            End If
            Dim args As New PrintEventArgs
            OnBeginPrint(args)
            If args.Cancel Then Return
            Dim more = True
            While more
                ' A4 at 100 dots per inch, with one-inch margins.
                Using page As New Bitmap(827, 1169), g = Graphics.FromImage(page)
                    Dim e As New PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), New PageSettings)
                    OnPrintPage(e)
                    more = e.HasMorePages AndAlso Not e.Cancel
                End Using
            End While
            OnEndPrint(args)
        End Sub

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            lines = report.Lines()
            nextLine = 0
            MyBase.OnBeginPrint(e)
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Using font As New Font(FontFamily.GenericMonospace, 10)
                Dim y As Single = e.MarginBounds.Top
                Dim lineHeight = font.GetHeight(e.Graphics)
                While nextLine < lines.Count AndAlso y + lineHeight <= e.MarginBounds.Bottom
                    e.Graphics.DrawString(lines(nextLine), font, Brushes.Black, e.MarginBounds.Left, y)
                    y += lineHeight
                    nextLine += 1
                End While
            End Using
            e.HasMorePages = nextLine < lines.Count
        End Sub
    End Class

End Namespace
