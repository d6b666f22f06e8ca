' Stand-in for Microsoft.Reporting.WinForms (ReportViewer, ServerReport, ReportParameter, ProcessingMode).
' No report server is rebuilt here: the viewer shows, as text, the server address, report path and
' parameter values it was given. With prompts shown, the parameters can be edited and applied with
' "View Report", as on the real viewer.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.Reporting.WinForms

    Public Enum ProcessingMode
        Remote
    End Enum

    Public Class ReportParameter
        Friend ReadOnly Name As String
        Friend ReadOnly Value As String

        Public Sub New(name As String, value As String)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class ServerReport
        Public Property ReportServerUrl As Uri
        Public Property ReportPath As String
        Friend ReadOnly Parameters As New List(Of ReportParameter)

        Friend Sub New()
        End Sub

        ' A parameter set again replaces the earlier value of the same name.
        Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
            For Each p In parameters
                Me.Parameters.RemoveAll(Function(old) old.Name = p.Name)
                Me.Parameters.Add(p)
            Next
        End Sub

        ' The text the viewer shows and ReportPrintDocument prints.
        Friend Function Lines() As List(Of String)
            Dim result As New List(Of String)
            result.Add("Report server: " & If(ReportServerUrl Is Nothing, "", ReportServerUrl.ToString()))
            result.Add("Report path: " & ReportPath)
            result.Add(If(Parameters.Count = 0, "Parameters: (none)", "Parameters:"))
            For Each p In Parameters
                result.Add("  " & p.Name & " = " & If(p.Value Is Nothing, "(null)", p.Value))
            Next
            Return result
        End Function
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly mServerReport As New ServerReport
        Private ReadOnly prompts As New Panel With {.Name = "Prompts", .Dock = DockStyle.Top, .Visible = False}
        Private ReadOnly reportText As New TextBox With {.Name = "ReportText", .Dock = DockStyle.Fill, .Multiline = True,
            .ReadOnly = True, .TabStop = False, .ScrollBars = ScrollBars.Both, .WordWrap = False, .BackColor = Color.White}

        Public Property ProcessingMode As ProcessingMode
        Public Property ShowParameterPrompts As Boolean = True

        Public Sub New()
            Controls.Add(reportText)
            Controls.Add(prompts)
        End Sub

        Public ReadOnly Property ServerReport As ServerReport
            Get
                Return mServerReport
            End Get
        End Property

        ' Shows the report as it now stands: its text, and the prompts when they are to be shown.
        Public Sub RefreshReport()
            reportText.Lines = mServerReport.Lines().ToArray()
            prompts.Controls.Clear()
            Dim y = 6
            For Each p In mServerReport.Parameters
                prompts.Controls.Add(New Label With {.Text = p.Name, .Location = New Point(6, y + 3), .AutoSize = True})
                prompts.Controls.Add(New TextBox With {.Name = p.Name, .Text = p.Value, .Location = New Point(160, y), .Width = 200})
                y += 26
            Next
            Dim viewButton As New Button With {.Name = "ViewReport", .Text = "View Report", .Location = New Point(6, y), .Width = 100}
            AddHandler viewButton.Click, AddressOf ViewReport_Click
            prompts.Controls.Add(viewButton)
            prompts.Height = y + 32
            prompts.Visible = ShowParameterPrompts
        End Sub

        Private Sub ViewReport_Click(sender As Object, e As EventArgs)
            Dim edited As New List(Of ReportParameter)
            For Each box In prompts.Controls.OfType(Of TextBox)()
                edited.Add(New ReportParameter(box.Name, box.Text))
            Next
            mServerReport.SetParameters(edited)
            RefreshReport()
        End Sub
    End Class

End Namespace
