''' <summary>
''' Lets the user pick a date range through preset buttons (today, last week, last month, a chosen
''' month, quarter or year, or everything) and exposes it through FechaInicial and FechaFinal. Each
''' preset handler writes the FECHAD and FECHAH editors, and their EditValueChanged handlers copy
''' the values into the backing fields that the properties return. Month, year and quarter choosers
''' are enabled only for the presets that use them, and changing them recomputes the range.
''' setPeriodo picks a preset by number by simulating a click.
''' </summary>
Public Class Zalmetec_FechaDE
  ''' <summary>
  ''' Updated only by the editors' change handlers, so the properties report what the editors hold
  ''' rather than what the combo boxes show.
  ''' </summary>
  Dim vfechainicial, vfechafinal As Date
  ''' <summary>
  ''' Numbers 0 to 6 map to year, last month, month, last week, today, all and quarter, and any
  ''' other value does nothing. PerformClick runs the same handler as a user click.
  ''' </summary>
  Public Sub setPeriodo(ByVal pid As Integer)
    Select Case pid
      Case 0
        BTAÑO.PerformClick()
      Case 1
        BTULTMES.PerformClick()
      Case 2
        BTMES.PerformClick()
      Case 3
        BTULTSEM.PerformClick()
      Case 4
        BTHOY.PerformClick()
      Case 5
        BTTODO.PerformClick()
      Case 6
        BTTRIMESTRE.PerformClick()
    End Select
  End Sub

  Public ReadOnly Property FechaInicial() As Object
    Get
      Return vfechainicial
    End Get
  End Property

  Public ReadOnly Property FechaFinal() As Object
    Get
      Return vfechafinal
    End Get
  End Property

  Private Sub Zalmetec_FechaDE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Zero-based index, so month 4 gives index 3. The editors are set to today further down, which
    ' replaces any range the combo change handlers wrote here.
    CBMES.SelectedIndex = Today.Month - 1
    CBAÑO.EditValue = Today.Year.ToString
    CBMES.Enabled = False
    CBAÑO.Enabled = False
    CBTRI.Enabled = False
    Try
      ' Month 8 gives 7 \ 3 = 2, the third entry. Any exception is swallowed so loading continues.
      CBTRI.SelectedIndex = (Today.Month - 1) \ 3
    Catch ex As Exception

    End Try
    FECHAD.EditValue = Today
    FECHAH.EditValue = Today
    BTHOY.Checked = True
    BTHOY.PerformClick()
  End Sub

  Private Sub BTHOY_Click(sender As Object, e As EventArgs) Handles BTHOY.Click
    FECHAD.EditValue = Today
    FECHAH.EditValue = Today
    CBMES.Enabled = False
    CBAÑO.Enabled = False
    CBTRI.Enabled = False
  End Sub


  Private Sub BTULTSEM_Click(sender As Object, e As EventArgs) Handles BTULTSEM.Click
    ' Inclusive span from seven days back through today.
    FECHAD.EditValue = Today.AddDays(-7)
    FECHAH.EditValue = Today
    CBMES.Enabled = False
    CBAÑO.Enabled = False
    CBTRI.Enabled = False
  End Sub

  Private Sub BTMES_Click(sender As Object, e As EventArgs) Handles BTMES.Click
    ' The month number is the zero-based index plus one, and the text is built in day, month, year
    ' order for CDate. Index 4 gives month 5, and the end is the first of month 6 minus one day.
    FECHAD.EditValue = CDate("01" & "/" & (CBMES.SelectedIndex + 1.ToString) & "/" & CBAÑO.Value.ToString)
    FECHAH.EditValue = CDate("01" & "/" & (CBMES.SelectedIndex + 1.ToString) & "/" & CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)
    CBMES.Enabled = True
    CBAÑO.Enabled = True
    CBTRI.Enabled = False
  End Sub
  Private Sub BTTRIMESTRE_Click(sender As Object, e As EventArgs) Handles BTTRIMESTRE.Click
    setTrimestre()
    CBMES.Enabled = False
    CBAÑO.Enabled = True
    CBTRI.Enabled = True
  End Sub
  Private Sub BTULTMES_Click(sender As Object, e As EventArgs) Handles BTULTMES.Click
    ' AddMonths clamps to the shorter month's last day, so the 31st steps back to the last day of
    ' the previous month.
    FECHAD.EditValue = Today.AddMonths(-1)
    FECHAH.EditValue = Today
    CBMES.Enabled = False
    CBAÑO.Enabled = False
    CBTRI.Enabled = False
  End Sub

  Private Sub BTAÑO_Click(sender As Object, e As EventArgs) Handles BTAÑO.Click
    FECHAD.EditValue = CDate("01/01" & "/" & CBAÑO.Value.ToString)
    FECHAH.EditValue = CDate("31/12" & "/" & CBAÑO.Value.ToString)
    CBMES.Enabled = False
    CBAÑO.Enabled = True
    CBTRI.Enabled = False
  End Sub

  Private Sub BTTODO_Click(sender As Object, e As EventArgs) Handles BTTODO.Click
    ' Same bounds that setFechaInicial and setFechaFinal fall back to.
    FECHAD.EditValue = CDate("01/01/1900")
    FECHAH.EditValue = CDate("31/12/2100")
    CBMES.Enabled = False
    CBAÑO.Enabled = False
    CBTRI.Enabled = False
  End Sub

  Private Sub FECHAD_EditValueChanged(sender As Object, e As EventArgs) Handles FECHAD.EditValueChanged
    vfechainicial = CDate(FECHAD.EditValue)
  End Sub

  Private Sub FECHAH_EditValueChanged(sender As Object, e As EventArgs) Handles FECHAH.EditValueChanged
    vfechafinal = CDate(FECHAH.EditValue)
  End Sub
  Public Sub setTrimestre()
    ' Quarter index times 3 plus 1 gives the first month: 0→1, 1→4, 2→7, 3→10. Index 3 then ends
    ' three months later minus one day, on the last day of month 12.
    Dim vinicio As New Date(CInt(CBAÑO.Value), CBTRI.SelectedIndex * 3 + 1, 1)
    FECHAD.EditValue = (vinicio).Date
    Dim v As New Date(CInt(CBAÑO.Value), CBTRI.SelectedIndex * 3 + 1, 1)
    FECHAH.EditValue = (v.AddMonths(3).AddDays(-1)).Date
  End Sub
  Public Sub setTitulo(ByVal ptit As String)
    lbltitulo.Text = ptit
  End Sub
  Public Sub setFechaFinal(ByVal ptit As String)
    Try
      ' Text that CDate cannot convert falls back to the all preset's upper bound.
      FECHAH.EditValue = CDate(ptit)
    Catch ex As Exception
      FECHAH.EditValue = CDate("31/12/2100")
    End Try

  End Sub

  Public Sub setFechaInicial(ByVal ptit As String)
    Try
      ' Text that CDate cannot convert falls back to the all preset's lower bound.
      FECHAD.EditValue = CDate(ptit)
    Catch ex As Exception
      FECHAD.EditValue = CDate("01/01/1900")
    End Try

  End Sub

  Public Sub setAnyo(ByVal ptit As String)
    lblanyo.Text = ptit
  End Sub

  ''' <summary>
  ''' These setters change caption text only and leave the range untouched.
  ''' </summary>
  Public Sub setButtonHoy(ByVal ptit As String)
    BTHOY.Text = ptit
  End Sub
  Public Sub setButtonSemana(ByVal ptit As String)
    BTULTSEM.Text = ptit
  End Sub
  Public Sub setButtonUltMes(ByVal ptit As String)
    BTULTMES.Text = ptit
  End Sub
  Public Sub setButtonAnyo(ByVal ptit As String)
    BTAÑO.Text = ptit
  End Sub
  Public Sub setButtonTodo(ByVal ptit As String)
    BTTODO.Text = ptit
  End Sub
  Public Sub setButtonTrimestre(ByVal ptit As String)
    BTTRIMESTRE.Text = ptit
  End Sub

  Private Sub CBMES_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBMES.SelectedIndexChanged
    ' Runs on any selection change, whichever preset is active, so it rewrites the range even
    ' while the month chooser is disabled.
    FECHAD.EditValue = CDate("01" & "/" & (CBMES.SelectedIndex + 1.ToString) & "/" & CBAÑO.Value.ToString)
    FECHAH.EditValue = CDate("01" & "/" & (CBMES.SelectedIndex + 1.ToString) & "/" & CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)
  End Sub

  Private Sub CBAÑO_ValueChanged(sender As Object, e As EventArgs) Handles CBAÑO.ValueChanged
    ' Only the checked preset among month, year and quarter is recomputed, and the other presets
    ' ignore year changes.
    If BTMES.Checked Then
      FECHAD.EditValue = CDate("01" & "/" & (CBMES.SelectedIndex + 1.ToString) & "/" & CBAÑO.Value.ToString)
      FECHAH.EditValue = CDate("01" & "/" & (CBMES.SelectedIndex + 1.ToString) & "/" & CBAÑO.Value.ToString).AddMonths(1).AddDays(-1)
    End If
    If BTAÑO.Checked Then
      FECHAD.EditValue = CDate("01/01" & "/" & CBAÑO.Value.ToString)
      FECHAH.EditValue = CDate("31/12" & "/" & CBAÑO.Value.ToString)
    End If
    If BTTRIMESTRE.Checked Then
      setTrimestre()
    End If
  End Sub

  Private Sub CBTRI_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBTRI.SelectedIndexChanged
    ' Recomputes the quarter range on every change, even when the quarter preset is not active.
    setTrimestre()
  End Sub
End Class
