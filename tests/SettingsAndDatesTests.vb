Imports System.Globalization
Imports System.Windows.Forms
Imports WeltaRex

''' <summary>
''' The settings editor, the date-range controls and the small dialogs. The date literals in these
''' files are day-first, so every test runs under the host's culture, es-ES.
''' </summary>
Public Class SettingsAndDatesTests
    Implements IDisposable

    ''' <summary>
    ''' Field initialisers run before the constructor body, so these hold the cultures in force
    ''' before the switch to es-ES; Dispose restores them after each test.
    ''' </summary>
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

    ' ---- Date-range controls ----

    ''' <summary>Shows control c on a form, as a host does, so that its Load runs.</summary>
    Private Shared Function Hosted(ByVal c As Control) As Form
        Dim f As New Form()
        f.Controls.Add(c)
        f.Show()
        ' Showing the form raises the control's Load; the caller disposes the returned form.
        Pump()
        Return f
    End Function

    Private Shared ReadOnly T0 As Date = Date.Today
    ''' <summary>
    ''' The quarter's first month is ((month - 1) \ 3) * 3 + 1. For May that is (4 \ 3) * 3 + 1 = 4,
    ''' April.
    ''' </summary>
    Private Shared ReadOnly QuarterStart As New Date(T0.Year, ((T0.Month - 1) \ 3) * 3 + 1, 1)
    ''' <summary>
    ''' Each month's end is taken as the next month's first day minus one, which handles 28-, 29-,
    ''' 30- and 31-day months alike.
    ''' </summary>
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

    ''' <summary>
    ''' c is Object, so setPeriodo, FechaInicial and FechaFinal are late-bound, letting one helper
    ''' drive all three date controls.
    ''' </summary>
    Private Shared Sub CheckPresets(ByVal c As Object, ByVal codes As String())
        Dim f = Hosted(c)
        Try
            For i = 0 To codes.Length - 1
                ' The index passed to setPeriodo is the preset's position in codes, so each array
                ' must list a control's presets in that control's own order.
                c.setPeriodo(i)
                ' The preset code appears in both strings, so a failure names the preset that went
                ' wrong.
                Assert.Equal(codes(i) & " " & Ranges(codes(i))(0).ToShortDateString() & "-" & Ranges(codes(i))(1).ToShortDateString(),
                             codes(i) & " " & CDate(c.FechaInicial).ToShortDateString() & "-" & CDate(c.FechaFinal).ToShortDateString())
            Next
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FechaDE_EachPresetGivesItsRange()
        ' FechaDE lists its seven presets in a different order from the Lite controls and has no
        ' UltAño.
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
        ' Under es-ES, ToShortDateString gives dd/MM/yyyy, so the expected strings are day-first.
        Assert.Equal(from & "-" & [to], CDate(c.FechaInicial).ToShortDateString() & "-" & CDate(c.FechaFinal).ToShortDateString())
    End Sub

    ''' <summary>Month and quarter pickers and the year picker under them, on each control.</summary>
    <Fact>
    Public Sub MonthsAndQuarters_AtYearEnds()
        Dim de As New Zalmetec_FechaDE(), lite As New Zalmetec_FechaDE_Lite(), ldx As New Zalmetec_Fecha_Lite_DevExpress()
        ' trimestre is the position of the quarter preset in each control's list: 6 on FechaDE and
        ' 3 on the Lite ones, as in the preset tests.
        For Each x In {New With {.c = CObj(de), .mes = de.CBMES, .tri = de.CBTRI, .anyo = de.CBAÑO, .trimestre = 6},
                       New With {.c = CObj(lite), .mes = lite.CBMES, .tri = lite.CBTRI, .anyo = lite.CBAÑO, .trimestre = 3},
                       New With {.c = CObj(ldx), .mes = ldx.CBMES, .tri = ldx.CBTRI, .anyo = ldx.CBAÑO, .trimestre = 3}}
            Dim f = Hosted(x.c)
            Try
                ' Index 2 is Mes on all three controls, so the month picker is the one that
                ' applies.
                x.c.setPeriodo(2)
                x.anyo.Value = 2024
                x.mes.SelectedIndex = 11
                Check(x.c, "01/12/2024", "31/12/2024")
                x.mes.SelectedIndex = 1
                ' The expected end of February depends on the year, so a leap year ends on the
                ' 29th.
                Check(x.c, "01/02/2024", "29/02/2024")
                x.mes.SelectedIndex = 0
                ' With January picked, changing the year moves the range to the new year's
                ' January, keeping the month.
                x.anyo.Value = 2025
                Check(x.c, "01/01/2025", "31/01/2025")
                x.c.setPeriodo(x.trimestre)
                ' Quarter index 3 is the fourth quarter, October to December; the year change
                ' below keeps it.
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
    ''' The year pickers start on this year and the user spins them within their range, from 2000
    ''' to 2040, this year included.
    ''' </summary>
    <Fact>
    Public Sub YearPickers_Range()
        Dim de As New Zalmetec_FechaDE(), lite As New Zalmetec_FechaDE_Lite(), ldx As New Zalmetec_Fecha_Lite_DevExpress()
        ' año is the position of the Año preset: 0 on FechaDE and 5 on the Lite controls.
        For Each x In {New With {.c = CObj(de), .anyo = de.CBAÑO, .año = 0},
                       New With {.c = CObj(lite), .anyo = lite.CBAÑO, .año = 5},
                       New With {.c = CObj(ldx), .anyo = ldx.CBAÑO, .año = 5}}
            Dim f = Hosted(x.c)
            Try
                x.c.setPeriodo(x.año)
                Dim y = Date.Today.Year
                Check(x.c, "01/01/" & y, "31/12/" & y)
                ' DownButton and UpButton step the year by one, as the spin arrows do, and the
                ' range follows.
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
            ' The spinner stops at 2040 and 2000, so stepping past either end leaves the year, and
            ' the range, unchanged.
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
                ' The setters read text day-first, so "2/4/2024" without leading zeros is taken as
                ' 2 April.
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

    ' ---- Settings editor ----

    ''' <summary>Answers the configurator login with the credentials typed here.</summary>
    Private Shared Sub LogIn(ByVal f As Form, ByVal user As String, ByVal pass As String)
        Dim login = TryCast(f, FormLoginZalmetecConfig)
        If login Is Nothing Then
            ' Any window that is not the login is accepted.
            Accept(f)
            Return
        End If
        login.txtUsuario.Text = user
        login.txtPassword.Text = pass
        ' A wrong login says so and stays open: the user then gives up with Cancelar.
        login.BeginInvoke(Sub()
                              login.butAccept.PerformClick()
                              If Not login.islogin Then login.butCancel.PerformClick()
                          End Sub)
    End Sub

    ''' <summary>A data manager on a fresh database with the project's tables, as the host hands it in.</summary>
    Private Shared Function ConfigDm() As Zalmetec.clsDataManager
        Return New Zalmetec.clsDataManager(ConnectionString(CreateSchemaDatabase()), Zalmetec.clsDataManager.providerType.SqlClient)
    End Function

    ''' <summary>The stored settings: ID|Parametro|Descripcion, by ID.</summary>
    Private Shared Function Configs(ByVal dm As Zalmetec.clsDataManager) As String
        dm.OpenConnection()
        Try
            Dim t = dm.ExecuteQueryDS("SELECT ZALMETEC_IDCONFIG, ZALMETEC_DESCCONFIG, ZALMETEC_EXPLICACIONLINEA FROM ZALMETEC_CONFIG ORDER BY ZALMETEC_IDCONFIG").Tables(0)
            ' ItemArray yields the three selected columns in order, giving the same
            ' ID|Parametro|Descripcion form as Listed, so the two can be compared directly.
            Return String.Join(";", t.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)))
        Finally
            dm.CloseConnection()
        End Try
    End Function

    ''' <summary>The grid's rows as the user sees them: ID|Parametro|Descripcion.</summary>
    Private Shared Function Listed(ByVal f As FormZalmetecConfigurador) As String
        Dim v = f.GridViewConfig
        ' Row handles 0 to RowCount - 1 are the rows as the view shows them, in view order.
        Return String.Join(";", Enumerable.Range(0, v.RowCount).Select(Function(h) v.GetRowCellValue(h, "ZALMETEC_IDCONFIG") & "|" &
            v.GetRowCellValue(h, "ZALMETEC_DESCCONFIG") & "|" & v.GetRowCellValue(h, "ZALMETEC_EXPLICACIONLINEA")))
    End Function

    ''' <summary>The user picks the row with this ID in the grid.</summary>
    Private Shared Sub PickRow(ByVal f As FormZalmetecConfigurador, ByVal id As String)
        Dim v = f.GridViewConfig
        ' First throws when no row has the id, so a missing setting fails the test here.
        v.FocusedRowHandle = Enumerable.Range(0, v.RowCount).First(Function(h) CStr(v.GetRowCellValue(h, "ZALMETEC_IDCONFIG")) = id)
    End Sub

    ''' <summary>A double click on the grid's focused row (its inner DataGridView), the pointer over that row.</summary>
    Private Shared Sub DoubleClickRow(ByVal f As FormZalmetecConfigurador)
        Dim inner = f.GridControlConfig.Controls.OfType(Of DataGridView)().First()
        Dim r = inner.GetRowDisplayRectangle(inner.CurrentCellAddress.Y, False)
        ' The raised event carries no position, so the pointer is first placed over the centre of
        ' the current row.
        Cursor.Position = inner.PointToScreen(New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(inner, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Holds the ID and Parametro the editor showed before typing, so a test can check that an edit
    ''' opened with the picked row.
    ''' </summary>
    Private shownInEditor As String

    ''' <summary>Answers the settings dialog: keeps what it showed, types ID, Parametro (and Descripcion), then Guardar.</summary>
    Private Function Editor(ByVal id As String, ByVal parametro As String, Optional ByVal descripcion As String = Nothing) As Action(Of Form)
        Return Sub(w)
                   Dim ed = TryCast(w, FormEditarCrearZalmetecConfig)
                   If ed Is Nothing Then
                       Accept(w)
                       Return
                   End If
                   ' This is read before the fields are overwritten below.
                   shownInEditor = ed.txtId.Text & "|" & ed.txtParametro.Text
                   ed.txtId.Text = id
                   ed.txtParametro.Text = parametro
                   If descripcion IsNot Nothing Then ed.txtDescripcion.Text = descripcion
                   ' Guardar is clicked through BeginInvoke, after this handler returns and the
                   ' dialog's modal loop is running.
                   ed.BeginInvoke(New Action(AddressOf ed.SimpleButton1.PerformClick))
               End Sub
    End Function

    ''' <summary>Creates the settings editor as a caller not yet logged in does, the login answered with user and pass.</summary>
    Private Shared Function NewConfigurador(ByVal dm As Zalmetec.clsDataManager, ByVal user As String, ByVal pass As String,
                                            ByRef logged As Boolean, ByRef said As List(Of String)) As FormZalmetecConfigurador
        Dim f As FormZalmetecConfigurador = Nothing
        Dim ok As Boolean = False
        ' The login opens from the constructor, so the modal watcher wraps construction; ok comes
        ' back ByRef.
        said = WithModals(Sub(w) LogIn(w, user, pass), Sub() f = New FormZalmetecConfigurador(dm, ok))
        logged = ok
        Return f
    End Function

    <Fact>
    Public Sub Configurador_LogsInAddsEditsWithRenamedKeyAndDeletes()
        Dim dm = ConfigDm()
        Dim logged As Boolean
        ' These credentials are expected to be accepted, so the grid is loaded and usable.
        Dim f = NewConfigurador(dm, "Zalmetec", "password_placeholder", logged, Nothing)
        Assert.True(logged)
        Try
            f.Show()
            Pump()
            Dim said = WithModals(Editor("ZALMETEC_SMTPSERVER", "smtp.example.com", "Servidor d'envio"), AddressOf f.BTALTA.PerformClick)
            Assert.Contains(said, Function(s) s.Contains("Guardado correctamente"))
            Assert.Equal("ZALMETEC_SMTPSERVER|smtp.example.com|Servidor d'envio", Listed(f))

            PickRow(f, "ZALMETEC_SMTPSERVER")
            ' Double-clicking the picked row opens the editor with its values. Giving a new ID
            ' renames the key, keeping the description, and both grid and table hold only the
            ' renamed row.
            WithModals(Editor("S3_SMTP", "mail.example.com"), Sub() DoubleClickRow(f))
            Assert.Equal("ZALMETEC_SMTPSERVER|smtp.example.com", shownInEditor)
            Assert.Equal("S3_SMTP|mail.example.com|Servidor d'envio", Listed(f))
            Assert.Equal("S3_SMTP|mail.example.com|Servidor d'envio", Configs(dm))

            PickRow(f, "S3_SMTP")
            ' The delete's confirmation is accepted, leaving the grid and the table empty.
            WithModals(AddressOf Accept, AddressOf f.BorrarZalmetecConfigToolStripMenuItem.PerformClick)
            Assert.Equal("", Listed(f))
            Assert.Equal("", Configs(dm))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Configurador_WrongLoginOpensNothing()
        Dim logged As Boolean
        Dim said As List(Of String) = Nothing
        ' A lower-case user with another password fails; the form still comes back, but with no
        ' data source and no message starting "Zalmetec Config".
        Dim f = NewConfigurador(ConfigDm(), "zalmetec", "otra", logged, said)
        Try
            said.AddRange(WithModals(AddressOf Accept, Sub() f.ShowDialog()))
            Assert.False(logged)
            Assert.Contains(said, Function(s) s.Contains("Login Incorrecto"))
            Assert.DoesNotContain(said, Function(s) s.StartsWith("Zalmetec Config"))
            Assert.Null(f.GridControlConfig.DataSource)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' ---- Small dialogs ----

    ''' <summary>Shows dialog d modally, as callers do; the user's part is done by answer.</summary>
    Private Shared Sub Answer(ByVal d As Form, ByVal answer As Action)
        ' For the dialog itself, answer is deferred with BeginInvoke so that it runs inside
        ' ShowDialog's loop; other windows are accepted.
        WithModals(Sub(w) If w Is d Then d.BeginInvoke(answer) Else Accept(w), Sub() d.ShowDialog())
        d.Dispose()
    End Sub

    <Fact>
    Public Sub SmallDialogs_ReturnWhatWasTyped_NothingOnCancel()
        Dim shown As Object = Nothing
        ' Fecha is set before showing; the picker is expected to show it, and Accept to hand back
        ' the changed value.
        Dim fecha As New FormEditFecha With {.Fecha = New Date(2024, 3, 15)}
        Answer(fecha, Sub()
                          shown = fecha.txtDate.Value
                          fecha.txtDate.Value = New Date(2024, 12, 31)
                          fecha.ButAccept.PerformClick()
                      End Sub)
        Assert.Equal(New Date(2024, 3, 15), shown)
        Assert.Equal(New Date(2024, 12, 31), fecha.Fecha.Value)
        fecha = New FormEditFecha With {.Fecha = New Date(2024, 3, 15)}
        Answer(fecha, AddressOf fecha.butCancel.PerformClick)
        ' Cancel leaves Fecha as Nothing rather than the value it was given.
        Assert.Null(fecha.Fecha)

        Dim obs As New FormEditFechaObservaciones With {.Fecha = New Date(2024, 3, 15), .Observaciones = "Pendiente"}
        Answer(obs, Sub()
                        shown = obs.txtDate.Value.ToShortDateString() & " " & obs.txtObservaciones.Text
                        obs.txtDate.Value = New Date(2025, 1, 2)
                        obs.txtObservaciones.Text = "Entregado"
                        obs.ButAccept.PerformClick()
                    End Sub)
        Assert.Equal("15/03/2024 Pendiente", shown)
        Assert.Equal(New Date(2025, 1, 2), obs.Fecha.Value)
        Assert.Equal("Entregado", obs.Observaciones)
        obs = New FormEditFechaObservaciones With {.Fecha = New Date(2024, 3, 15), .Observaciones = "Pendiente"}
        Answer(obs, AddressOf obs.butCancel.PerformClick)
        ' Cancel clears both properties, not only the date.
        Assert.Null(obs.Fecha)
        Assert.Null(obs.Observaciones)

        Dim memo As New FormEditMemo("Primera linea")
        Answer(memo, Sub()
                         shown = memo.txtEdit.Text
                         memo.txtEdit.Text = "Otra" & vbCrLf & "nota"
                         memo.buttAceptar.PerformClick()
                     End Sub)
        Assert.Equal("Primera linea", shown)
        Assert.Equal("Otra" & vbCrLf & "nota", memo.objRetorno)
        ' Built from a list rather than a string, cancelling with SimpleButton2 still leaves
        ' objRetorno Nothing.
        memo = New FormEditMemo(New List(Of String) From {"a", "b"})
        Answer(memo, AddressOf memo.SimpleButton2.PerformClick)
        Assert.Null(memo.objRetorno)
    End Sub

End Class
