''' <summary>
''' Lets the user pick a date range from a list of presets and keeps the start and end in two
''' private fields, which read-only properties expose. The preset, month, quarter and year controls
''' all write into the date editors FECHAD and FECHAH. Each editor's change event then copies its
''' value into the matching field. The month, year and quarter selectors are enabled only for the
''' presets that read them. A year or quarter change recomputes the range only under its matching
''' preset. Callers can also set the preset, the labels or either bound directly.
''' </summary>
Public Class Zalmetec_Fecha_Lite_DevExpress
    ''' <summary>
    ''' These fields are written only by the editors' DateTimeChanged handlers.
    ''' </summary>
    Private vfechainicial, vfechafinal As Date


    ''' <summary>
    ''' Setting the index raises CBPRESELECCION_SelectedIndexChanged, which sets both bounds and the
    ''' selector enabling.
    ''' </summary>
    Public Sub setPeriodo(ByVal pid As Integer)
        CBPRESELECCION.SelectedIndex = pid

    End Sub

    ''' <summary>
    ''' With no declared type, the property returns an Object that holds a Date.
    ''' </summary>
    Public ReadOnly Property FechaInicial()
        Get
            Return vfechainicial
        End Get
    End Property
    Public ReadOnly Property FechaFinal()
        Get
            Return vfechafinal
        End Get
    End Property

    ''' <summary>
    ''' Both bounds start at today, and the month, year and quarter selectors point at the current
    ''' date but stay disabled until a preset needs them.
    ''' </summary>
    Private Sub Zalmetec_Fecha_Lite_DevExpress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FECHAD.DateTime = Today
        FECHAH.DateTime = Today
        CBMES.SelectedIndex = Today.Month - 1
        CBAÑO.Value = Today.Year
        CBMES.Enabled = False
        CBAÑO.Enabled = False
        CBTRI.Enabled = False
        Try
            ' For August, (8-1)\3 = 2, which selects the third quarter. Any exception raised here
            ' is ignored.
            CBTRI.SelectedIndex = (Today.Month - 1) \ 3
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FECHAD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FECHAD.DateTimeChanged
        vfechainicial = FECHAD.DateTime
    End Sub

    Private Sub FECHAH_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FECHAH.DateTimeChanged
        vfechafinal = FECHAH.DateTime
    End Sub

    Private Sub CBMES_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBMES.SelectedIndexChanged

        ' Integer + String adds numerically, so index 4 gives month 5. The day/month/year text is
        ' converted to a Date using the current culture.
        FECHAD.DateTime = "01/" + CStr(CBMES.SelectedIndex + 1.ToString) + "/" + CBAÑO.Value.ToString
        ' The end is the start plus one month minus one day, so February 2024 gives 29/02/2024.
        FECHAH.DateTime = CDate("01/" + CStr(CBMES.SelectedIndex + 1.ToString) + "/" + CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)


    End Sub
    ''' <summary>
    ''' Quarter index 1 with year 2023 gives 01/04/2023 to 30/06/2023.
    ''' </summary>
    Public Sub setTrimestre()
        FECHAD.DateTime = New Date(Convert.ToInt32(CBAÑO.Value), (CBTRI.SelectedIndex * 3) + 1, 1).Date
        FECHAH.DateTime = (New Date(Convert.ToInt32(CBAÑO.Value), (CBTRI.SelectedIndex * 3) + 1, 1)).AddMonths(3).AddDays(-1).Date
    End Sub
    Private Sub CBAÑO_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBAÑO.ValueChanged

        ' Only the month (2), quarter (3) and year (5) presets depend on the year. Under any other
        ' preset a year change leaves the range unchanged.
        Select Case CBPRESELECCION.SelectedIndex

            Case 2
                FECHAD.DateTime = "01/" + CStr(CBMES.SelectedIndex + 1.ToString) + "/" + CBAÑO.Value.ToString
                FECHAH.DateTime = CDate("01/" + CStr(CBMES.SelectedIndex + 1.ToString) + "/" + CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)
            Case 5
                FECHAD.DateTime = "01/01/" + CBAÑO.Value.ToString
                FECHAH.DateTime = "31/12/" + CBAÑO.Value.ToString
            Case 3
                setTrimestre()

        End Select
    End Sub
    
    Private Sub CBTRI_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBTRI.SelectedIndexChanged
        setTrimestre()
    End Sub

    'setter
    Public Sub setTitulo(ByVal ptit As String)
        lblTitulo.Text = ptit
    End Sub
    ''' <summary>
    ''' Text that fails to convert falls back to the same end date that preset 6 uses.
    ''' </summary>
    Public Sub setFechaFinal(ByVal ptit As String)
        Try
            FECHAH.DateTime = CDate(ptit)
        Catch ex As Exception
            FECHAH.DateTime = CDate("31/12/2100")
        End Try
    End Sub
    ''' <summary>
    ''' Text that fails to convert falls back to the same start date that preset 6 uses.
    ''' </summary>
    Public Sub setFechaInicial(ByVal ptit As String)
        Try
            FECHAD.DateTime = CDate(ptit)
        Catch ex As Exception
            FECHAD.DateTime = CDate("01/01/1900")
        End Try
    End Sub
    Public Sub setAnyo(ByVal ptit As String)
        lblAnyo.Text = ptit
    End Sub

    ''' <summary>
    ''' Each preset sets both bounds and then enables only the selectors it reads.
    ''' </summary>
    Private Sub CBPRESELECCION_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBPRESELECCION.SelectedIndexChanged
        Select Case CBPRESELECCION.SelectedIndex
            Case 0 'Hoy
                FECHAD.DateTime = Today
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
            Case 1 'Última Semana
                FECHAD.DateTime = Today.AddDays(-7)
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
            Case 2 'Mes
                FECHAD.DateTime = "01/" + CStr(CBMES.SelectedIndex + 1.ToString) + "/" + CBAÑO.Value.ToString
                FECHAH.DateTime = CDate("01/" + CStr(CBMES.SelectedIndex + 1.ToString) + "/" + CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)
                CBMES.Enabled = True
                CBAÑO.Enabled = True
                CBTRI.Enabled = False

            Case 3 'Trimestre
                setTrimestre()
                CBMES.Enabled = False
                CBAÑO.Enabled = True
                CBTRI.Enabled = True

            Case 4 'Último Mes
                ' AddMonths clamps the day, so on 31/03/2024 the range starts on 29/02/2024.
                FECHAD.DateTime = Today.AddMonths(-1)
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False

            Case 5 'Año
                FECHAD.DateTime = "01/01/" + CBAÑO.Value.ToString
                FECHAH.DateTime = "31/12/" + CBAÑO.Value.ToString
                CBMES.Enabled = False
                CBAÑO.Enabled = True
                CBTRI.Enabled = False

            Case 6 'Todo
                FECHAD.DateTime = "01/01/1900"
                FECHAH.DateTime = "31/12/2100"
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
            Case 7 'Último Año
                FECHAD.DateTime = Today.AddYears(-1)
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
            ' Index -1 means nothing is selected and is handled the same as preset 0.
            Case -1 'nada
                FECHAD.DateTime = Today
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
        End Select
    End Sub

    
End Class
