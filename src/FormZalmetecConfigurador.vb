' Shows the rows of ZALMETEC_CONFIG in a DevExpress grid and lets the user add, edit or delete
' them. The constructor can show a login dialog first, and Load closes the form if that login
' failed. A double-click opens an editor dialog for the selected row, and the add button opens it
' empty. The context menu deletes the selected row. After each dialog or delete, reload queries
' the table again so the grid matches the database.
Imports Zalmetec
Imports DevExpress.XtraGrid.Views.Base

Public Class FormZalmetecConfigurador

    Private apendm As clsDataManager
    ''' <summary>
    ''' Set by the constructor when login fails, because the form is only closed later, in Load.
    ''' </summary>
    Private cerrar As Boolean = False

    ''' <summary>
    ''' Because log is passed ByRef, a successful login sets the caller's variable to True. If the
    ''' caller passes True, the login dialog is skipped.
    ''' </summary>
    Public Sub New(ByRef papendm As clsDataManager, ByRef log As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.apendm = papendm
        If log = False Then
            Dim loginConfigurator As New FormLoginZalmetecConfig
            loginConfigurator.ShowDialog()

            If loginConfigurator.islogin = False Then
                cerrar = True
            Else
                log = True
            End If
        End If

    End Sub

    Private Sub FormZalmetecConfigurador_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            If cerrar Then
                Me.Close()
                Exit Sub
            End If

            reload()


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub initializegrid()
        Try
            ' BeginInit and EndInit group the column changes below into a single update of the
            ' control.
            GridControlConfig.BeginInit()

            ' Only the three known fields are shown, at visible positions 1 to 3. Every other
            ' column the data source produces is hidden.
            For Each COL As DevExpress.XtraGrid.Columns.GridColumn In GridViewConfig.Columns
                Select Case COL.FieldName
                    Case "ZALMETEC_IDCONFIG"
                        COL.VisibleIndex = 1
                        COL.Caption = "ID"
                        COL.Width = 120

                    Case "ZALMETEC_DESCCONFIG"
                        COL.VisibleIndex = 2
                        COL.Caption = "Parametro"
                        COL.Width = 120

                    Case "ZALMETEC_EXPLICACIONLINEA"
                        COL.VisibleIndex = 3
                        COL.Caption = "Descripcion"
                        COL.Width = 250

                    Case Else
                        COL.Visible = False
                        COL.VisibleIndex = -1
                End Select


            Next

            GridControlConfig.EndInit()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub


    ''' <summary>
    ''' Opens the connection only for this query and closes it in Finally, even when the query
    ''' fails. The first table of the result becomes the grid's data source.
    ''' </summary>
    Private Sub llenargrid()
        Me.apendm.OpenConnection()

        Try

            Dim ds As DataSet = Me.apendm.ExecuteQueryDS("SELECT * FROM ZALMETEC_CONFIG", False)
            Me.GridControlConfig.DataSource = ds.Tables(0)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        Finally
            Me.apendm.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' The data is bound first so that the view has its columns before initializegrid arranges
    ''' them.
    ''' </summary>
    Private Sub reload()
        Try
            llenargrid()

            initializegrid()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub GridViewConfig_DoubleClick(sender As Object, e As EventArgs) Handles GridViewConfig.DoubleClick
        Try
            ' GetSelectedRows(0) assumes a row is selected. When none is, the exception is caught
            ' and shown in a message box.
            Dim row As Object = GridViewConfig.GetRow(GridViewConfig.GetSelectedRows(0))

            Dim IDCONFIG = row.Item("ZALMETEC_IDCONFIG")
            Dim DESCCONFIG = row.Item("ZALMETEC_DESCCONFIG")
            Dim EXPLICACIONLINEA = row.Item("ZALMETEC_EXPLICACIONLINEA")

            ' DBNull values are replaced with empty strings so the editor always receives plain
            ' values.
            If IsDBNull(IDCONFIG) Then
                IDCONFIG = ""
            End If
            If IsDBNull(DESCCONFIG) Then
                DESCCONFIG = ""
            End If
            If IsDBNull(EXPLICACIONLINEA) Then
                EXPLICACIONLINEA = ""
            End If

            Dim FormEditarCrearZalmetecConfig As New FormEditarCrearZalmetecConfig(IDCONFIG, DESCCONFIG, EXPLICACIONLINEA, apendm)
            FormEditarCrearZalmetecConfig.ShowDialog()

            reload()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub FormZalmetecConfigurador_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        resizeg()
    End Sub

    Private Sub resizeg()
        Try

            ' The grid follows the form's size, using fixed margins for the width and height.
            GridControlConfig.Width = Me.Width - 15
            GridControlConfig.Height = Me.Height - 97

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    Private Sub BTALTA_Click(sender As Object, e As EventArgs) Handles BTALTA.Click
        Try

            ' The constructor that takes only the data manager opens the editor with no existing
            ' row to edit.
            Dim formCrearZalmetecConfig As New FormEditarCrearZalmetecConfig(apendm)

            formCrearZalmetecConfig.ShowDialog()

            reload()

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub BorrarZalmetecConfigToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BorrarZalmetecConfigToolStripMenuItem.Click

        Try

            Dim resp As Integer = CInt(MsgBox("¿Estas seguro que quieres borrar esta configuracion?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton1, "Borrar Zalmetec Config"))
            If resp = MsgBoxResult.Ok Then
                Dim row As Object = GridViewConfig.GetRow(GridViewConfig.GetSelectedRows(0))

                Dim IDCONFIG As String = row.Item("ZALMETEC_IDCONFIG")

                Me.apendm.OpenConnection()
                ' Single quotes in the ID are doubled so that it stays inside the SQL string
                ' literal.
                Me.apendm.ExecuteQuery("Delete from ZALMETEC_CONFIG where ZALMETEC_IDCONFIG='" & IDCONFIG.Replace("'", "''") & "'", False)

                reload()
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)

        Finally
            Me.apendm.CloseConnection()
        End Try

    End Sub


End Class
