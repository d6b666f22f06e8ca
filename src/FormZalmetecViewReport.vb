' Shows or prints a server-side report whose settings live in a database row, filling the report's
' parameters from properties of an object the caller passes in. The main constructor stores the
' connection string, report id and source object, then creates the viewer control under en-US
' culture. The Load handler looks up the report row, points the viewer at its server and path,
' builds the parameter list and refreshes the view. When printDirectly is set, imprimir runs the
' same steps from the constructor and then prints. Any failure in either path is shown in a
' message box, not rethrown.
Imports System.Globalization
Imports System.Threading
Imports PrintReportSample

Public Class FormZalmetecViewReport

    ''' <summary>
    ''' Connection string handed to ReportClassesDataContext by both imprimir and the Load handler.
    ''' </summary>
    Private mconecstr As String
    ''' <summary>
    ''' Id matched against ZALMETEC_IDREPORT to pick the single report row.
    ''' </summary>
    Private midrep As Integer
    ''' <summary>
    ''' Source of parameter values, read by reflection, so any type works if it has the properties
    ''' the parameter rows name.
    ''' </summary>
    Private mentity As Object

    ''' <summary>
    ''' Designer constructor: the fields keep their defaults, so the Load lookup runs with no
    ''' connection string and report id 0.
    ''' </summary>
    Public Sub New()

        ' RPV1 must exist before InitializeComponent, which sets its properties but never creates it.
        RPV1 = New Microsoft.Reporting.WinForms.ReportViewer
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public Sub New(Conexion As String, pidrep As Integer, pentity As Object, Optional printDirectly As Boolean = False)
        midrep = pidrep
        mentity = pentity
        mconecstr = Conexion
        ' The current thread cultures and the default thread cultures are all saved so the Finally
        ' block can put every one back.
        Dim cultureInfo As CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim cultureInfoUI As CultureInfo = System.Threading.Thread.CurrentThread.CurrentUICulture
        Dim olddefcult = CultureInfo.DefaultThreadCurrentCulture
        Dim olddefcultui = CultureInfo.DefaultThreadCurrentUICulture
        ' The viewer is created with all four culture settings at en-US; Finally restores them
        ' even if construction throws.
        Try
            Dim myculture = New Globalization.CultureInfo("en-US")
            CultureInfo.DefaultThreadCurrentCulture = myculture
            CultureInfo.DefaultThreadCurrentUICulture = myculture
            Thread.CurrentThread.CurrentCulture = myculture
            Thread.CurrentThread.CurrentUICulture = myculture
            RPV1 = New Microsoft.Reporting.WinForms.ReportViewer
        Finally
            System.Globalization.CultureInfo.DefaultThreadCurrentCulture = olddefcult
            System.Globalization.CultureInfo.DefaultThreadCurrentUICulture = olddefcultui
            System.Threading.Thread.CurrentThread.CurrentCulture = cultureInfo
            System.Threading.Thread.CurrentThread.CurrentUICulture = cultureInfoUI

        End Try

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' This runs after InitializeComponent, so RPV1 is already set up when imprimir configures
        ' and prints it, before the form is shown.
        If (printDirectly = True) Then
            imprimir()
        End If
    End Sub

    ''' <summary>
    ''' Same lookup and parameter steps as the Load handler, followed by printing instead of
    ''' display.
    ''' </summary>
    Private Sub imprimir()
        Try
            ' Creamos un dc a la base de datos
            Dim lMyDc = New ReportClassesDataContext(mconecstr)
            'Buscamos el report
            Dim lQuery = From item In lMyDc.ZALMETEC_REPORTs
                             Where item.ZALMETEC_IDREPORT.Equals(midrep)
                             Select item
            ' FirstOrDefault yields Nothing when no row has the id, and the throw sends that case
            ' to the message box.
            Dim lreporte = lQuery.FirstOrDefault
            If lreporte Is Nothing Then
                Throw New Exception("No se encuentra el report")
            End If
            'Titulo del formulario
            Me.Text = lreporte.ZALMETEC_DESCREPORT
            RPV1.ServerReport.ReportServerUrl = New Uri(lreporte.ZALMETEC_REPORTSERVER)
            RPV1.ServerReport.ReportPath = lreporte.ZALMETEC_REPORTURL
            ' A Nothing value shows the prompts; otherwise they are shown only when the value
            ' equals cConst.CONST_SI.
            If lreporte.ZALMETEC_MOSTRARPARAMETROS Is Nothing Then
                RPV1.ShowParameterPrompts = True
            Else
                RPV1.ShowParameterPrompts = lreporte.ZALMETEC_MOSTRARPARAMETROS = cConst.CONST_SI
            End If


            'Parametros
            If lreporte.ZALMETEC_NUMPARAMETROS > 0 Then
                ' The parameter rows are read only when ZALMETEC_NUMPARAMETROS is above 0, so a
                ' row with a count of 0 sends no parameters at all.
                Dim parameters As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
                For Each parametro In lreporte.ZALMETEC_REPORTSPARAMETROs
                    Dim type As Type = mentity.[GetType]()
                    ' Reads the property named by ZALMETEC_VALORPARAMETRO and converts it to
                    ' String; for example, if that column holds "Id" and the entity's Id is 42,
                    ' the parameter gets "42".
                    Dim valor As String = type.InvokeMember(parametro.ZALMETEC_VALORPARAMETRO, Reflection.BindingFlags.GetProperty, Nothing, mentity, Nothing)
                    Dim param = New Microsoft.Reporting.WinForms.ReportParameter(parametro.ZALMETEC_NOMPARAMETRO, valor)
                    parameters.Add(param)
                Next
                ' All values are sent to the server in one call, after the whole list is built.
                RPV1.ServerReport.SetParameters(parameters)
            End If
            RPV1.RefreshReport()
            ' Prints the server report only after RefreshReport has been called with the final
            ' settings.
            Dim printDoc = New ReportPrintDocument(RPV1.ServerReport)
            printDoc.Print()
        Catch ex As Exception
            MessageBox.Show("Error generando report, motivo: " + ex.Message, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the viewer for on-screen use; the constructor shares no code with it, so changes to
    ''' the lookup must be made in both places.
    ''' </summary>
    Private Sub frmViewReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Dim lMyDc = New ReportClassesDataContext(mconecstr)
            'Buscamos el report
            Dim lQuery = From item In lMyDc.ZALMETEC_REPORTs
                         Where item.ZALMETEC_IDREPORT.Equals(midrep)
                         Select item
            Dim lreporte = lQuery.FirstOrDefault
            If lreporte Is Nothing Then
                Throw New Exception("No se encuentra el report")
            End If
            'Titulo del formulario
            Me.Text = lreporte.ZALMETEC_DESCREPORT

            RPV1.ServerReport.ReportServerUrl = New Uri(lreporte.ZALMETEC_REPORTSERVER)
            RPV1.ServerReport.ReportPath = lreporte.ZALMETEC_REPORTURL
            If lreporte.ZALMETEC_MOSTRARPARAMETROS Is Nothing Then
                RPV1.ShowParameterPrompts = True
            Else
                RPV1.ShowParameterPrompts = lreporte.ZALMETEC_MOSTRARPARAMETROS = cConst.CONST_SI
            End If
            'Parametros
            If lreporte.ZALMETEC_NUMPARAMETROS > 0 Then
                Dim parameters As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
                For Each parametro In lreporte.ZALMETEC_REPORTSPARAMETROs
                    Dim type As Type = mentity.[GetType]()
                    Dim valor As String = type.InvokeMember(parametro.ZALMETEC_VALORPARAMETRO, Reflection.BindingFlags.GetProperty, Nothing, mentity, Nothing)
                    Dim param = New Microsoft.Reporting.WinForms.ReportParameter(parametro.ZALMETEC_NOMPARAMETRO, valor)
                    parameters.Add(param)
                Next
                RPV1.ServerReport.SetParameters(parameters)
            End If

            RPV1.RefreshReport()
        Catch ex As Exception
            MessageBox.Show("Error generando report, motivo: " + ex.Message, "Error")
        End Try
    End Sub
End Class
