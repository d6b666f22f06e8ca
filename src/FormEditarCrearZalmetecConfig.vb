' Edits or creates one row of ZALMETEC_CONFIG through the supplied clsDataManager. The constructor
' chosen sets the mode: the four-argument one keeps the row's values for the Load handler to show,
' while the one-argument one leaves the fields blank. On save all three boxes must be filled, and
' the escaped values are inserted or updated before the form closes.
Imports Zalmetec

Public Class FormEditarCrearZalmetecConfig
    Private apendm As clsDataManager
    Private id As String
    Private parametro As String
    Private descripcion As String
    ''' <summary>
    ''' True means create (insert), False means edit (update); each constructor sets it.
    ''' </summary>
    Private CrearTEditarF As Boolean = False
    Public Sub New(ByRef mid As String, ByRef mparametro As String, ByRef mdescripcion As String, ByRef mapendm As clsDataManager)
        InitializeComponent()
        id = mid
        apendm = mapendm
        parametro = mparametro
        descripcion = mdescripcion
        CrearTEditarF = False
        Me.Text = "Editar Zalmetec Config"
    End Sub
    Public Sub New(ByRef mapendm As clsDataManager)
        InitializeComponent()
        apendm = mapendm
        CrearTEditarF = True
        Me.Text = "Crear Zalmetec Config"
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL string literal, e.g. O'Neil
    ''' becomes O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function EscaparSql(ByVal valor As String) As String
        Return If(valor, String.Empty).Replace("'", "''")
    End Function

    Private Sub FormEditarCrearZalmetecConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If CrearTEditarF = False Then
                txtId.Text = id
                txtParametro.Text = parametro
                txtDescripcion.Text = descripcion
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        Try
            If Not String.IsNullOrEmpty(txtId.Text) And Not String.IsNullOrEmpty(txtParametro.Text) And Not String.IsNullOrEmpty(txtDescripcion.Text) Then
                apendm.OpenConnection()
                If CrearTEditarF = True Then
                    ' The parameter is stored in ZALMETEC_DESCCONFIG and the description in
                    ' ZALMETEC_EXPLICACIONLINEA.
                    apendm.ExecuteQuery("insert into ZALMETEC_CONFIG (ZALMETEC_IDCONFIG,ZALMETEC_DESCCONFIG,ZALMETEC_EXPLICACIONLINEA) " &
                                    "values('" & EscaparSql(txtId.Text) & "','" & EscaparSql(txtParametro.Text) & "','" & EscaparSql(txtDescripcion.Text) & "')", False)
                Else
                    ' The WHERE uses the id given at construction, not txtId, so changing the key
                    ' in the box still updates the same row.
                    apendm.ExecuteQuery("update ZALMETEC_CONFIG set ZALMETEC_IDCONFIG='" & EscaparSql(txtId.Text) & "',ZALMETEC_DESCCONFIG='" & EscaparSql(txtParametro.Text) & "',ZALMETEC_EXPLICACIONLINEA='" & EscaparSql(txtDescripcion.Text) & "' where ZALMETEC_IDCONFIG='" & EscaparSql(id) & "'", False)
                End If
                MsgBox("Guardado correctamente", MsgBoxStyle.Information)
                Me.Close()
            Else
                ' Thrown so the shared Catch shows the message; the form stays open.
                Throw New Exception("Todos los campos tienen que tener datos")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs after success, failed validation or a database error alike.
            apendm.CloseConnection()
        End Try
    End Sub
End Class
