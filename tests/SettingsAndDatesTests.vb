Imports System.Globalization
Imports System.Windows.Forms
Imports WeltaRex

''' <summary>
''' J12 settings editor, J5 date-range controls, J6 small dialogs. The date literals in these
''' files are day-first, so every test runs under the host's culture, es-ES.
''' </summary>
Public Class SettingsAndDatesTests
    Implements IDisposable

    Private ReadOnly culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    Private ReadOnly uiCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo("es-ES")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Threading.Thread.CurrentThread.CurrentUICulture = uiCulture
    End Sub

    ' ---- J5: date-range controls ----

    ''' <summary>Shows control c on a form, as a host does, so that its Load runs.</summary>
    Private Shared Function Hosted(ByVal c As Control) As Form
        Dim f As New Form()
        f.Controls.Add(c)
        f.Show()
        Pump()
        Return f
    End Function

    Private Shared ReadOnly T0 As Date = Date.Today
    Private Shared ReadOnly QuarterStart As New Date(T0.Year, ((T0.Month - 1) \ 3) * 3 + 1, 1)
    Private Shared ReadOnly MonthStart As New Date(T0.Year, T0.Month, 1)

    ''' <summary>Preset ranges by name, relative to today (the pickers start on today's month, quarter and year).</summary>
    Private Shared ReadOnly Ranges As New Dictionary(Of String, Date()) From {
        {"Hoy", {T0, T0}},
        {"Semana", {T0.AddDays(-7), T0}},
        {"Mes", {MonthStart, MonthStart.AddMonths(1).AddDays(-1)}},
        {"Trimestre", {QuarterStart, QuarterStart.AddMonths(3).AddDays(-1)}},
        {"UltMes", {T0.AddMonths(-1), T0}},
        {"Año", {New Date(T0.Year, 1, 1), New Date(T0.Year, 12, 31)}},
        {"Todo", {New Date(1900, 1, 1), New Date(2100, 12, 31)}},
        {"UltAño", {T0.AddYears(-1), T0}}}

    Private Shared Sub CheckPresets(ByVal c As Object, ByVal codes As String())
        Dim f = Hosted(c)
        Try
            For i = 0 To codes.Length - 1
                c.setPeriodo(i)
                Assert.Equal(codes(i) & " " & Ranges(codes(i))(0).ToShortDateString() & "-" & Ranges(codes(i))(1).ToShortDateString(),
                             codes(i) & " " & CDate(c.FechaInicial).ToShortDateString() & "-" & CDate(c.FechaFinal).ToShortDateString())
            Next
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FechaDE_EachPresetGivesItsRange()
        CheckPresets(New Zalmetec_FechaDE(), {"Año", "UltMes", "Mes", "Semana", "Hoy", "Todo", "Trimestre"})
    End Sub

    <Fact>
    Public Sub FechaDELite_EachPresetGivesItsRange()
        CheckPresets(New Zalmetec_FechaDE_Lite(), {"Hoy", "Semana", "Mes", "Trimestre", "UltMes", "Año", "Todo", "UltAño"})
    End Sub

    <Fact>
    Public Sub FechaLiteDevExpress_EachPresetGivesItsRange()
        CheckPresets(New Zalmetec_Fecha_Lite_DevExpress(), {"Hoy", "Semana", "Mes", "Trimestre", "UltMes", "Año", "Todo", "UltAño"})
    End Sub

    Private Shared Sub Check(ByVal c As Object, ByVal from As String, ByVal [to] As String)
        Assert.Equal(from & "-" & [to], CDate(c.FechaInicial).ToShortDateString() & "-" & CDate(c.FechaFinal).ToShortDateString())
    End Sub

    ''' <summary>Month and quarter pickers and the year picker under them, on each control.</summary>
    <Fact>
    Public Sub MonthsAndQuarters_AtYearEnds()
        Dim de As New Zalmetec_FechaDE(), lite As New Zalmetec_FechaDE_Lite(), ldx As New Zalmetec_Fecha_Lite_DevExpress()
        For Each x In {New With {.c = CObj(de), .mes = de.CBMES, .tri = de.CBTRI, .anyo = de.CBAÑO, .trimestre = 6},
                       New With {.c = CObj(lite), .mes = lite.CBMES, .tri = lite.CBTRI, .anyo = lite.CBAÑO, .trimestre = 3},
                       New With {.c = CObj(ldx), .mes = ldx.CBMES, .tri = ldx.CBTRI, .anyo = ldx.CBAÑO, .trimestre = 3}}
            Dim f = Hosted(x.c)
            Try
                x.c.setPeriodo(2)
                x.anyo.Value = 2024
                x.mes.SelectedIndex = 11
                Check(x.c, "01/12/2024", "31/12/2024")
                x.mes.SelectedIndex = 1
                Check(x.c, "01/02/2024", "29/02/2024")
                x.mes.SelectedIndex = 0
                x.anyo.Value = 2025
                Check(x.c, "01/01/2025", "31/01/2025")
                x.c.setPeriodo(x.trimestre)
                x.tri.SelectedIndex = 3
                Check(x.c, "01/10/2025", "31/12/2025")
                x.anyo.Value = 2024
                Check(x.c, "01/10/2024", "31/12/2024")
                x.tri.SelectedIndex = 0
                Check(x.c, "01/01/2024", "31/03/2024")
            Finally
                f.Dispose()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The year pickers start on this year (the Lite ones' designer limit 2025 does not hold it
    ''' back) and the user spins them within their range; FechaDE's goes from 2000 to 2040.
    ''' </summary>
    <Fact>
    Public Sub YearPickers_Range()
        Dim de As New Zalmetec_FechaDE(), lite As New Zalmetec_FechaDE_Lite(), ldx As New Zalmetec_Fecha_Lite_DevExpress()
        For Each x In {New With {.c = CObj(de), .anyo = de.CBAÑO, .año = 0},
                       New With {.c = CObj(lite), .anyo = lite.CBAÑO, .año = 5},
                       New With {.c = CObj(ldx), .anyo = ldx.CBAÑO, .año = 5}}
            Dim f = Hosted(x.c)
            Try
                x.c.setPeriodo(x.año)
                Dim y = Date.Today.Year
                Check(x.c, "01/01/" & y, "31/12/" & y)
                x.anyo.DownButton()
                Check(x.c, "01/01/" & (y - 1), "31/12/" & (y - 1))
                x.anyo.UpButton()
                Check(x.c, "01/01/" & y, "31/12/" & y)
            Finally
                f.Dispose()
            End Try
        Next
        Dim f2 = Hosted(de)
        Try
            de.CBAÑO.Value = 2040
            de.CBAÑO.UpButton()
            Check(de, "01/01/2040", "31/12/2040")
            de.CBAÑO.Value = 2000
            de.CBAÑO.DownButton()
            Check(de, "01/01/2000", "31/12/2000")
        Finally
            f2.Dispose()
        End Try
    End Sub

    ''' <summary>Typed dates, in the editors or through the setters; text that is no date gives Todo's ends.</summary>
    <Fact>
    Public Sub TypedDates_AndTodoBounds()
        Dim de As New Zalmetec_FechaDE(), lite As New Zalmetec_FechaDE_Lite(), ldx As New Zalmetec_Fecha_Lite_DevExpress()
        For Each x In {New With {.c = CObj(de), .d = de.FECHAD, .h = de.FECHAH},
                       New With {.c = CObj(lite), .d = lite.FECHAD, .h = lite.FECHAH},
                       New With {.c = CObj(ldx), .d = ldx.FECHAD, .h = ldx.FECHAH}}
            Dim f = Hosted(x.c)
            Try
                x.d.Value = New Date(2023, 5, 4)
                x.h.Value = New Date(2023, 6, 30)
                Check(x.c, "04/05/2023", "30/06/2023")
                x.c.setFechaInicial("15/03/2024")
                x.c.setFechaFinal("2/4/2024")
                Check(x.c, "15/03/2024", "02/04/2024")
                x.c.setFechaInicial("")
                x.c.setFechaFinal("31/02/2024")
                Check(x.c, "01/01/1900", "31/12/2100")
            Finally
                f.Dispose()
            End Try
        Next
    End Sub

End Class
