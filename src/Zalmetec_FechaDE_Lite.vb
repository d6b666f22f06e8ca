''' <summary>
''' Lets the user pick a date range through presets or month, quarter and year inputs, and exposes
''' the range through two read-only properties. The two backing fields are assigned only in the
''' DateTimeChanged handlers of FECHAD and FECHAH, so every preset, input change or setter writes
''' those controls and the handlers copy the new values. CBPRESELECCION chooses the kind of range
''' and enables only the inputs that range reads. CBAÑO and CBTRI changes recompute the range for
''' the current preset. setPeriodo selects a preset from code and takes the same path as a user
''' choice.
''' </summary>
Public Class Zalmetec_FechaDE_Lite
    Public Sub setPeriodo(ByVal pid As Integer)
        ' Assigning SelectedIndex raises the preset handler only when the index actually changes,
        ' so re-selecting the current preset leaves the dates as they are.
        Me.CBPRESELECCION.SelectedIndex = pid
    End Sub
    ''' <summary>
    ''' Stays at its default value until FECHAD raises DateTimeChanged.
    ''' </summary>
    Dim vfechainicial As Date
    Dim vfechafinal As Date

    ''' <summary>
    ''' With no As clause, the property returns Object holding a boxed Date.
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
    
    Private Sub Zalmetec_FechaDE_Lite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The month list is zero-based, so in March (month 3) index 2 is selected.
        CBMES.SelectedIndex = Today.Month - 1
        CBAÑO.Value = Today.Year
        CBMES.Enabled = False
        CBAÑO.Enabled = False
        CBTRI.Enabled = False
        Try
            ' Integer division maps months to quarter indices 0–3; May gives (5-1)\3 = 1, the
            ' second quarter. Any error is swallowed.
            CBTRI.SelectedIndex = (Today.Month - 1) \ 3
        Catch ex As Exception
        End Try
        ' Load finishes with today as both bounds, overriding whatever the month or quarter
        ' handlers wrote above.
        FECHAD.DateTime = Today
        FECHAH.DateTime = Today
        CBMES.Enabled = False
        CBAÑO.Enabled = False
        CBTRI.Enabled = False
        
    End Sub

    Private Sub FECHAD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FECHAD.DateTimeChanged
        vfechainicial = FECHAD.DateTime
    End Sub

    Private Sub FECHAH_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FECHAH.DateTimeChanged
        vfechafinal = FECHAH.DateTime
    End Sub

    Private Sub CBMES_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBMES.SelectedIndexChanged

        ' The text is built day-first: index 2 in year 2024 gives "01/3/2024". It is converted to
        ' Date using the current culture, so it means 1 March only where the culture puts the day
        ' first.
        FECHAD.DateTime = "01/" & CBMES.SelectedIndex + 1.ToString & "/" & CBAÑO.Value.ToString
        ' The month end is the next month's first day minus one day; February 2024 ends on the
        ' 29th.
        FECHAH.DateTime = CDate("01/" & CBMES.SelectedIndex + 1.ToString & "/" & CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)

    End Sub
    Sub setTrimestre()


        ' Quarter index 2 starts at month 7, so the range runs from 1 July to 30 September (1
        ' October minus a day).
        FECHAD.DateTime = New Date(Convert.ToInt32(CBAÑO.Value), CBTRI.SelectedIndex * 3 + 1, 1).Date
        FECHAH.DateTime = New Date(Convert.ToInt32(CBAÑO.Value), CBTRI.SelectedIndex * 3 + 1, 1).AddMonths(3).AddDays(-1).Date

    End Sub
    Private Sub CBAÑO_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBAÑO.ValueChanged

        ' Only the presets that read the year are recomputed: month (2), quarter (3) and year (5).
        ' All other presets keep their dates.
        Select Case CBPRESELECCION.SelectedIndex
            Case 2
                FECHAD.DateTime = "01/" & CBMES.SelectedIndex + 1.ToString & "/" & CBAÑO.Value.ToString
                FECHAH.DateTime = CDate("01/" & CBMES.SelectedIndex + 1.ToString & "/" & CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)
            Case 5
                FECHAD.DateTime = "01/01/" & CBAÑO.Value.ToString
                FECHAH.DateTime = "31/12/" & CBAÑO.Value.ToString
            Case 3
                setTrimestre()
        End Select
    End Sub

    Private Sub CBTRI_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBTRI.SelectedIndexChanged

        setTrimestre()

    End Sub
    Sub setTitulo(ByVal ptit As String)
        lbltitulo.Text = ptit
    End Sub
    Sub setFechaFinal(ByVal ptit As String)
        Try
            FECHAH.DateTime = CDate(ptit)
        Catch ex As Exception
            FECHAH.DateTime = CDate("31/12/2100")
        End Try
    End Sub
    Sub setFechaInicial(ByVal ptit As String)
        Try
            FECHAD.DateTime = CDate(ptit)
        Catch ex As Exception
            FECHAD.DateTime = CDate("01/01/1900")
        End Try
    End Sub
    Sub setAnyo(ByVal ptit As String)
        lblanyo.Text = ptit
    End Sub

    Private Sub CBPRESELECCION_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBPRESELECCION.SelectedIndexChanged

        ' Each preset sets both bounds and then enables only the inputs that preset depends on.
        Select Case CBPRESELECCION.SelectedIndex
            Case 0 ' Hoy
                FECHAD.DateTime = Today
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
            Case 1 'Ultima Semana
                ' Rolling ranges end today; from 10 March this one covers 3 to 10 March.
                FECHAD.DateTime = Today.AddDays(-7)
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False

            Case 2 'Mes
                FECHAD.DateTime = "01/" & CBMES.SelectedIndex + 1.ToString & "/" & CBAÑO.Value.ToString
                FECHAH.DateTime = CDate("01/" & CBMES.SelectedIndex + 1.ToString & "/" & CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)
                CBMES.Enabled = True
                CBAÑO.Enabled = True
                CBTRI.Enabled = False
            Case 3 'Trimestre
                setTrimestre()
                CBMES.Enabled = False
                CBAÑO.Enabled = True
                CBTRI.Enabled = True
            Case 4 'Ultimo Mes
                FECHAD.DateTime = Today.AddMonths(-1)
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
            Case 5 'Año
                FECHAD.DateTime = "01/01/" & CBAÑO.Value.ToString
                FECHAH.DateTime = "31/12/" & CBAÑO.Value.ToString
                CBMES.Enabled = False
                CBAÑO.Enabled = True
                CBTRI.Enabled = False
            Case 6 'Todo
                FECHAD.DateTime = "01/01/1900"
                FECHAH.DateTime = "31/12/2100"
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
            Case 7 'Ultimo Año
                FECHAD.DateTime = Today.AddYears(-1)
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
            ' With no preset selected, the range resets to today, the same as preset 0.
            Case -1
                FECHAD.DateTime = Today
                FECHAH.DateTime = Today
                CBMES.Enabled = False
                CBAÑO.Enabled = False
                CBTRI.Enabled = False
        End Select




    End Sub
End Class
