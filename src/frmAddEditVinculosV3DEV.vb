' A dialog that adds or edits one link record of ZALMETEC_VINCULDET, tied to a screen name and a
' key value. The constructor stores the screen, the record id, the key, the user and the
' connection string. Load fills the type combo with the types for that screen and, for an existing
' id, shows the record's type, description and path. The selected type's code decides whether the
' search button opens a file picker or a folder picker, or is disabled. Saving inserts a new
' record or updates the loaded one, with every query going through the single context that getDC
' builds lazily.
Imports WeltaRex.v10ZalmetecModel
Imports DevExpress.XtraEditors

Public Class frmAddEditVinculosV3DEV

    ''' <summary>
    ''' Entity context cached by getDC and shared by every query and SaveChanges call in the form,
    ''' so the record fetched for editing is tracked by the same instance that saves it.
    ''' </summary>
    Dim APTO As v10ZalmetecEntities
    Dim conect, pantalla As String
    ''' <summary>
    ''' Zero means insert mode and a positive value means edit mode, both in Load and in
    ''' buttGrabar_Click.
    ''' </summary>
    Dim idactual As Integer

    Dim tools As New clsTools

    Dim ValorClave As String

    Dim raiz As String
    Dim raiznueva As Boolean
    Dim usuario As String

    Dim inload As Boolean = False

    Public Sub New(m_pantalla As String, m_id As Integer?, m_valorclave As String, m_usuario As String, m_conexion As String)
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        pantalla = m_pantalla
        ' A missing id becomes 0, so the form opens as a new-record dialog.
        If m_id.HasValue = True Then
            idactual = m_id
        Else
            idactual = 0
        End If

        ValorClave = m_valorclave
        usuario = m_usuario
        conect = m_conexion
    End Sub

    Private Sub frmAddEditVinculosV3DEV_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            ' While this flag is set, cbtipos_EditValueChanged skips its work; the search button
            ' follows the loaded type once the flag is cleared.
            inload = True
            '******************************************************************************************
            '**************************** INICIO DE LOS CONTROL LOOK UP *******************************
            '******************************************************************************************
            '
            cbtipos.Properties.DataSource = (From ti In getDC.ZALMETEC_VINCULTIP
                                 Where ti.ZALMETEC_MANTENIMIENTO = pantalla
                                 Select ti).ToList
            cbtipos.Properties.ForceInitialize()
            ' Selects the first type so a new record starts with a type already chosen; while
            ' inload is set, the change handler ignores this.
            cbtipos.ItemIndex = 0

            '
            '******************************************************************************************
            '**************************** FIN DE LOS CONTROL LOOK UP **********************************
            '******************************************************************************************
            '
            If idactual > 0 Then
                ' First throws when no record has this id; the catch shows the message, and
                ' Finally still clears inload.
                Dim vin As ZALMETEC_VINCULDET = (From da In getDC.ZALMETEC_VINCULDET
                                           Where da.ZALMETEC_ID = idactual).First

                ' EditValue holds the type name, because ValueMember and DisplayMember are both
                ' ZALMETEC_TIPOARCHIVO.
                cbtipos.EditValue = vin.ZALMETEC_TIPOARCHIVO

                txtDescripcion.Text = vin.ZALMETEC_DESCRIPCION
                txtArchivo.Text = vin.ZALMETEC_NOMBREARCHIVO
            End If
            inload = False
            ' Runs the handler by hand once loading is done, because the changes raised while
            ' inload was set were ignored and the search button would otherwise keep its designer
            ' state.
            cbtipos_EditValueChanged(cbtipos, EventArgs.Empty)

        Catch ex As Exception
            XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            inload = False
        End Try

    End Sub

    Private Sub butSearch_Click(sender As System.Object, e As System.EventArgs) Handles butSearch.Click
        Try

            Dim selec As String = cbtipos.EditValue


            ' FirstOrDefault returns Nothing when no type matches this screen and name; no Case
            ' then applies and the click does nothing.
            Dim tipo As String = (From c In getDC.ZALMETEC_VINCULTIP
            Where c.ZALMETEC_MANTENIMIENTO = pantalla And c.ZALMETEC_TIPOARCHIVO = selec
            Select c.ZALMETEC_CODTIPO).FirstOrDefault

            Select Case tipo

                Case "FIC"

                    Dim fic As OpenFileDialog

                    fic = New OpenFileDialog

                    ' The path replaces txtArchivo only on OK, so cancelling the dialog keeps the
                    ' current text.
                    If fic.ShowDialog = Windows.Forms.DialogResult.OK Then
                        txtArchivo.Text = fic.FileName
                    End If
                Case "CAR"
                    Dim dir As FolderBrowserDialog = New FolderBrowserDialog
                    If dir.ShowDialog = Windows.Forms.DialogResult.OK Then
                        txtArchivo.Text = dir.SelectedPath
                    End If
                Case "WEB"


            End Select

        Catch ex As Exception
            XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub buttGrabar_Click(sender As System.Object, e As System.EventArgs) Handles buttGrabar.Click
        Try
            If String.IsNullOrEmpty(txtDescripcion.Text) = True Or String.IsNullOrEmpty(txtArchivo.Text) = True Then
                XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, "Debe rellenar todos los campos", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else


                ' In insert mode the id is computed in code rather than taken from the database.
                If idactual = 0 Then

                    Dim vi As New ZALMETEC_VINCULDET

                    Dim newid As Integer
                    ' New id is the current maximum plus one, e.g. ids 3 and 7 give 8; an empty
                    ' table or a maximum of 0 gives 1.
                    If (From cc In getDC.ZALMETEC_VINCULDET).Count > 0 Then
                        Dim maxid As Integer = (From cc In getDC.ZALMETEC_VINCULDET).Max(Function(cc) cc.ZALMETEC_ID)
                        If maxid = 0 Then
                            newid = 1
                        Else
                            newid = maxid + 1
                        End If
                    Else
                        newid = 1
                    End If

                    vi.ZALMETEC_ID = newid
                    vi.ZALMETEC_CLAVE = ValorClave
                    vi.ZALMETEC_DESCRIPCION = txtDescripcion.Text
                    vi.ZALMETEC_MANTENIMIENTO = pantalla

                    vi.ZALMETEC_TIPOARCHIVO = cbtipos.EditValue
                    vi.ZALMETEC_USER = usuario
                    ' Today stores the date with no time part; the creation user and date are set
                    ' only on insert.
                    vi.ZALMETEC_FECHAALTA = Today

                    Dim selec As String = cbtipos.EditValue
                    Dim tipo As String = (From c In getDC.ZALMETEC_VINCULTIP
                                      Where c.ZALMETEC_MANTENIMIENTO = pantalla And c.ZALMETEC_TIPOARCHIVO = selec
                                      Select c.ZALMETEC_CODTIPO).FirstOrDefault

                    vi.ZALMETEC_NOMBREARCHIVO = txtArchivo.Text


                    getDC.AddToZALMETEC_VINCULDET(vi)
                    getDC.SaveChanges()


                Else
                    ' The edit branch reloads the record by id and overwrites key, description,
                    ' screen, type and path, while user and creation date keep their stored
                    ' values.
                    Dim vi As ZALMETEC_VINCULDET = (From da In getDC.ZALMETEC_VINCULDET
                                           Where da.ZALMETEC_ID = idactual).First

                    vi.ZALMETEC_CLAVE = ValorClave
                    vi.ZALMETEC_DESCRIPCION = txtDescripcion.Text
                    vi.ZALMETEC_MANTENIMIENTO = pantalla
                    vi.ZALMETEC_TIPOARCHIVO = cbtipos.EditValue
                    vi.ZALMETEC_NOMBREARCHIVO = txtArchivo.Text


                    getDC.SaveChanges()


                End If

                ' The form closes only after a save succeeds; if an exception occurs it stays open
                ' behind the error message.
                Me.Close()

            End If


        Catch ex As Exception
            XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub buttCancel_Click(sender As System.Object, e As System.EventArgs) Handles buttCancel.Click
        Me.Close()
    End Sub

    Public Function getDC() As v10ZalmetecEntities

        If APTO Is Nothing Then
            ' Builds an Entity Framework connection string from the model's metadata resources and
            ' the SqlClient provider, wrapping the given SQL connection string in quotes (Chr(34))
            ' and appending multiple active result sets and an application name; this runs only on
            ' the first call.
            Dim emconection As String = "metadata=res://*/Model.ZalmetecToolsV6.csdl|res://*/Model.ZalmetecToolsV6.ssdl|res://*/Model.ZalmetecToolsV6.msl;provider=System.Data.SqlClient;provider connection string=" & Chr(34) & conect & ";multipleactiveresultsets=True;App=EntityFramework" & Chr(34)
            Dim cEConnection As New EntityClient.EntityConnection(emconection)

            APTO = New v10ZalmetecEntities(cEConnection)
        End If
        Return APTO
    End Function

    Private Sub cbtipos_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles cbtipos.EditValueChanged
        Try

            If inload = False Then
                Dim selec As String = cbtipos.EditValue
                Dim tipo As String = (From c In getDC.ZALMETEC_VINCULTIP
                                     Where c.ZALMETEC_MANTENIMIENTO = pantalla And c.ZALMETEC_TIPOARCHIVO = selec
                                     Select c.ZALMETEC_CODTIPO).FirstOrDefault

                ' The button is re-enabled before the Select, so moving from a WEB type to any
                ' other type, or to one with no matching code, makes it usable again.
                butSearch.Enabled = True

                Select Case tipo

                    Case "FIC"

                    Case "CAR"

                    Case "WEB"
                        ' WEB entries have no picker, so the path is typed by hand.
                        butSearch.Enabled = False

                End Select
            End If


        Catch ex As Exception
            XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
