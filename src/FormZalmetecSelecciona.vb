' Shows the rows of a query chosen per screen and user, lets the user pick, edit or delete rows,
' and stores each user's grid layout in the database. On Load, LlenaGrid reads the SQL from
' ZALMETEC_VISTAS2 (user row first, then user 'DEFAULT'), runs it and binds the first table.
' configuraGrid then reads the return column, per-column settings from ZALMETEC_CAMPOS2 and a
' saved layout from ZALMETEC_VISTASCONFIG. The buttons, the Enter key and double-click read the
' return column from the selected rows and pass it to the abstract DoEditar, DoBorra or DobleClick
' that subclasses implement. Closing and each search save the layout and window size back; each
' database step closes the shared connection in a Finally block.
Imports System.IO
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.Menu
Imports System.Data.SqlClient

Public MustInherit Class FormZalmetecSelecciona
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Set by configuraGrid when a column captioned APENCOLOR exists; indexColor then holds that
    ''' column's absolute index, which gridview1_rowstyle reads the colour from.
    ''' </summary>
    Private colores As Boolean
    Private indexColor As Integer
    ''' <summary>
    ''' The data manager passed to the constructor; every query in this class goes through it,
    ''' between OpenConnection and CloseConnection.
    ''' </summary>
    Private apendm As Zalmetec.clsDataManager
    Protected varobjret As Object
    ''' <summary>
    ''' Exposed through the read-only Seleccion* properties; no code in this class assigns them, so
    ''' they change only through subclasses.
    ''' </summary>
    Protected selok As Boolean
    Protected selnuevo As Boolean = False
    Protected seleditar As Boolean = False
    Protected selborra As Boolean = False
    ''' <summary>
    ''' Name of the column whose value is handed to DobleClick, DoEditar and DoBorra. configuraGrid
    ''' loads it from ZALMETEC_CAMPORET, so it is empty until the form has loaded.
    ''' </summary>
    Protected camporet As String

    Protected CloseAfterSelection As Boolean

    ''' <summary>
    ''' Set through TituloVentana; when empty, Load uses the upper-cased screen code as the title.
    ''' </summary>
    Private TextoVent As String
    Private pantalla As String
    Private modo As String
    Private parm1 As String
    Private user As String
    Private handleRefrescarAnyadido As Boolean = False

    ''' <summary>
    ''' DoNuevo runs from the new buttons. DoEditar and DoBorra get the return-column value of the
    ''' last selected row as a String. DobleClick gets a String, or a List(Of String) when OK is
    ''' pressed in MultiSeleccion mode.
    ''' </summary>
    Public MustOverride Sub DoNuevo()
    Public MustOverride Sub DoEditar(sender As Object)
    Public MustOverride Sub DoBorra(sender As Object)
    Public MustOverride Sub DobleClick(sender As Object)


    ''' <summary>
    ''' The empty body does not call the base OnShown, so the Shown event is not raised for this
    ''' form or its subclasses.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Only stores settings; data loads later, in Load. usuario is the ZALMETEC_USER key, and each
    ''' lookup falls back to the 'DEFAULT' row when the user has none.
    ''' </summary>
    Public Sub New(NomPant As String, ByRef Conexion As Zalmetec.clsDataManager, CloseAfterSel As Boolean, Mode As modos, usuario As String)
        MyBase.New()
        user = usuario
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        apendm = Conexion
        ' Trimmed because it is the ZALMETEC_CODPAN key in every query.
        pantalla = NomPant.Trim()
        ' modo is a String field, so the enum is stored as its number text: Mantenimiento becomes
        ' "1". Comparisons with modos convert it back to a number.
        modo = Mode
        CloseAfterSelection = CloseAfterSel
        ' Matches found by the search in buscar_grid filter the rows but are not highlighted.
        Me.GridView1.OptionsFind.HighlightFindResults = False
    End Sub
    ''' <summary>
    ''' Seleccion returns one row; Mantenimiento also shows the add, edit and delete buttons;
    ''' MultiSeleccion lets several rows be selected and returned as a list.
    ''' </summary>
    Public Enum modos
        Seleccion = 0
        Mantenimiento = 1
        MultiSeleccion = 2
    End Enum
    Public Property ObjRetorno() As Object
        Get
            Return varobjret
        End Get
        Set(ByVal value As Object)
            varobjret = value
        End Set
    End Property

    Public ReadOnly Property SeleccionNuevo() As Boolean
        Get
            Return selnuevo
        End Get
    End Property

    Public ReadOnly Property SeleccionEditar() As Boolean
        Get
            Return seleditar
        End Get
    End Property

    Public ReadOnly Property SeleccionBorrar() As Boolean
        Get
            Return selborra
        End Get

    End Property

    Public ReadOnly Property SeleccionOK() As Boolean
        Get
            Return selok
        End Get

    End Property

    ''' <summary>
    ''' Changing Mode after Load does not change button visibility, which only Load sets.
    ''' MultiSelect is only switched on, when configuraGrid runs again.
    ''' </summary>
    Public Property Mode() As modos
        Get
            Return modo
        End Get
        Set(ByVal value As modos)
            modo = value
        End Set
    End Property

    Public WriteOnly Property TituloVentana() As String
        Set(ByVal value As String)
            TextoVent = value
        End Set
    End Property


    ''' <summary>
    ''' Read on every LlenaGrid call. A Nothing value counts as "" in VB, so the placeholder stays
    ''' in the SQL unchanged.
    ''' </summary>
    Public Property PARAMETRO1() As String
        Get
            Return parm1
        End Get
        Set(ByVal value As String)
            parm1 = value
        End Set
    End Property


    ''' <summary>
    ''' LlenaGrid must come before configuraGrid, because configuraGrid walks the columns created by
    ''' binding the query result and matches their names.
    ''' </summary>
    Private Sub FormZalmetecSelecciona_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lets FormZalmetecSelecciona_KeyDown see Enter and F5 before the focused control does.
        Me.KeyPreview = True
        LlenaGrid()
        configuraGrid()
        If TextoVent = "" Then
            Me.Text = pantalla.ToUpper
        Else
            Me.Text = TextoVent
        End If
        ' modos.Mantenimiento is the only mode that shows the add, edit and delete buttons.
        If modo = modos.Mantenimiento Then
            Me.GRUPOBOTON.Visible = True
        Else
            Me.GRUPOBOTON.Visible = False
        End If

        GridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        GridControl1.LookAndFeel.UseWindowsXPTheme = False
        GridControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        GridControl1.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        GridView1.OptionsSelection.EnableAppearanceFocusedRow = True

        tbTextToFind.Focus()

        ' Places the panel 50 px down, 20 px narrower and 100 px shorter than the form: an 800x600
        ' form gets a 780x500 panel at (0,50).
        KryptonPanel.SetBounds(0, 50, Me.Width - 20, Me.Height - 100)

    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        Try
            ' The caption shows the action that ItemClick will take, based on whether the footer
            ' is shown now.
            Dim listas As New DXMenuItem(CType(IIf(GridView1.OptionsView.ShowFooter = False, "Mostrar pie", "Quitar pie"), String), AddressOf ItemClick)
            listas.BeginGroup = True
            ' If e.Menu is Nothing, the exception is swallowed and no item is added.
            e.Menu.Items.Add(listas)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub ItemClick(ByVal sender As Object, ByVal e As EventArgs)
        If GridView1.OptionsView.ShowFooter = False Then
            GridView1.OptionsView.ShowFooter = True
        Else
            GridView1.OptionsView.ShowFooter = False
        End If
    End Sub

    ''' <summary>
    ''' Each lookup tries the user's row, then the 'DEFAULT' row. If neither ZALMETEC_VISTAS2 query
    ''' returns a row, Rows(0) throws. The outer Catch then shows the message and skips the layout
    ''' restore and every option below.
    ''' </summary>
    Private Sub configuraGrid()
        Dim dsauxconfig As DataSet
        Dim nomcam As String
        Dim grdlabel As String

        Try

            dsauxconfig = New DataSet()
            apendm.OpenConnection()
            dsauxconfig = apendm.ExecuteQueryDS("SELECT ZALMETEC_CAMPORET from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' and ZALMETEC_USER='" & SqlTexto(user) & "'", False)
            If dsauxconfig.Tables(0).Rows.Count <= 0 Then
                dsauxconfig = apendm.ExecuteQueryDS("SELECT ZALMETEC_CAMPORET from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' and ZALMETEC_USER='DEFAULT'", False)
            End If
            camporet = dsauxconfig.Tables(0).Rows(0)("ZALMETEC_CAMPORET").ToString
            dsauxconfig.Clear()
            'Recuperamos la configuracion de la ventana:
            For Each objcol As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns

                nomcam = objcol.Name
                ' Auto-created columns are named "col" plus the field name, so "colcodart" becomes
                ' "codart" and then "CODART". A name shorter than three characters throws into the
                ' outer Catch.
                nomcam = nomcam.Remove(0, 3)

                'Los campos quedan en bbdd en mayuscula, tb deben estar en grid[]
                nomcam = nomcam.ToUpper
                dsauxconfig = apendm.ExecuteQueryDS("select * from ZALMETEC_CAMPOS2 where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' and ZALMETEC_USER='" & SqlTexto(user) & "' and ZALMETEC_GRIDNOMCAM='" & SqlTexto(nomcam) & "'", False)
                If dsauxconfig.Tables(0).Rows.Count = 0 Then
                    dsauxconfig = apendm.ExecuteQueryDS("select * from ZALMETEC_CAMPOS2 where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' and ZALMETEC_USER='DEFAULT' and ZALMETEC_GRIDNOMCAM='" & SqlTexto(nomcam) & "'", False)
                End If
                If dsauxconfig.Tables(0).Rows.Count > 0 Then
                    grdlabel = dsauxconfig.Tables(0).Rows(0)("ZALMETEC_GRIDNOMCOL").ToString
                    ' A NULL caption reads as "", which keeps the column's own caption.
                    If Not String.IsNullOrEmpty(grdlabel) Then
                        objcol.Caption = grdlabel
                    End If
                    ' Flags must be exactly "F" or "T". Any other value, including NULL (read as
                    ' ""), leaves the grid's default for that column.
                    If dsauxconfig.Tables(0).Rows(0)("ZALMETEC_GRIDVISIBLE").ToString() = "F" Then
                        objcol.Visible = False
                        ' Also stops the user from showing the column again from the column
                        ' chooser.
                        objcol.OptionsColumn.AllowShowHide = False
                    End If

                    If dsauxconfig.Tables(0).Rows(0)("ZALMETEC_GRIDGROUP").ToString() = "F" Then
                        objcol.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.False
                    End If
                    If dsauxconfig.Tables(0).Rows(0)("ZALMETEC_GRIDSORT").ToString() = "F" Then
                        objcol.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                    End If
                    If dsauxconfig.Tables(0).Rows(0)("ZALMETEC_FECHAHORA").ToString() = "T" Then
                        objcol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        ' "g" is the general format: short date plus short time.
                        objcol.DisplayFormat.FormatString = "g"
                    End If

                    dsauxconfig.Clear()

                End If

            Next

            'Configuracion de la vista  -> ZALMETEC_VISTASCONFIG
            dsauxconfig.Clear()
            ' A row with an empty ZALMETEC_STREAMCONFIG keeps the current size and the default
            ' layout.
            dsauxconfig = apendm.ExecuteQueryDS("select * from ZALMETEC_VISTASCONFIG where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' AND ZALMETEC_USER='" & SqlTexto(user) & "'", False)
            If dsauxconfig.Tables(0).Rows.Count > 0 Then
                Dim configstr As String
                configstr = dsauxconfig.Tables(0).Rows(0)("ZALMETEC_STREAMCONFIG").ToString
                ' A NULL column reads as "" through ToString, so the Trim check is what skips
                ' stored layouts that are empty.
                If configstr IsNot Nothing Then
                    If Not configstr.Trim.Equals("") Then
                        ' CInt throws on a NULL or non-numeric size. That exits into the outer
                        ' Catch before the layout and the options below are applied.
                        Me.Width = CInt(dsauxconfig.Tables(0).Rows(0)("ZALMETEC_WINANCHO").ToString)
                        Me.Height = CInt(dsauxconfig.Tables(0).Rows(0)("ZALMETEC_WINALTO").ToString)

                        ' AutoFlush writes the text into the stream right away. Position is reset
                        ' to 0 so RestoreLayoutFromStream reads it from the start.
                        Dim memstream As MemoryStream = New MemoryStream()
                        Dim sw As StreamWriter
                        sw = New StreamWriter(memstream)
                        sw.AutoFlush = True
                        sw.Write(configstr)
                        memstream.Position = 0
                        ' A malformed stored layout only shows its message; the remaining setup
                        ' still runs.
                        Try
                            Me.GridView1.RestoreLayoutFromStream(memstream)
                            GridView1.LayoutChanged()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                End If


            Else
                'insertamos config default
                apendm.ExecuteScalarQuery("insert into ZALMETEC_VISTASCONFIG (ZALMETEC_CODPAN, ZALMETEC_USER) values ('" & SqlTexto(pantalla) & "', '" & SqlTexto(user) & "')", False)
            End If

            ' Set after the layout restore, so these values win over anything the saved layout
            ' held.
            GridView1.OptionsFind.AlwaysVisible = False
            GridView1.OptionsFind.AllowFindPanel = False
            GridView1.OptionsBehavior.Editable = False

            GridView1.OptionsView.ColumnAutoWidth = False
            GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always

            ' MultiSelect is only ever turned on here, never off.
            If modo = modos.MultiSeleccion Then
                Me.GridView1.OptionsSelection.MultiSelect = True
                GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.RowSelect
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            apendm.CloseConnection()
        End Try

        ' Matches on the caption, which configuraGrid may have just replaced from
        ' ZALMETEC_CAMPOS2. If several columns match, the last one wins.
        For Each objcol As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            If objcol.Caption = "APENCOLOR" Then
                indexColor = objcol.AbsoluteIndex
                colores = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' FromHtml accepts "#RRGGBB" or colour names: "#FF0000" gives red. Empty text gives
    ''' Color.Empty, which leaves the default background.
    ''' </summary>
    Private Sub gridview1_rowstyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        If colores Then
            Dim view As GridView = CType(sender, GridView)
            ' Negative handles are group rows and other non-data rows, which keep their normal
            ' style.
            If e.RowHandle >= 0 Then
                Dim colortxt As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns(indexColor))
                colortxt = colortxt.Trim()

                Dim oColor As System.Drawing.Color
                oColor = ColorTranslator.FromHtml(colortxt)

                e.Appearance.BackColor = oColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after the grid paints and draws a 2 px black frame inside each visible selected data
    ''' row, so selection stays visible even when APENCOLOR backgrounds are set.
    ''' </summary>
    Private Sub gridpaint_paint(sender As Object, e As PaintEventArgs) Handles GridControl1.Paint
        Dim ocontrol As GridControl = CType(sender, GridControl)
        Dim ogridview As GridView = CType(ocontrol.MainView, GridView)
        Dim viewInfo As GridViewInfo = CType(ogridview.GetViewInfo(), GridViewInfo)

        ' Iterate the selected rows.
        For Each selectedRow As Integer In ogridview.GetSelectedRows()
            ' Check whether a focused row is a data row. If it is a data row, the code below is avoided. Otherwise, it leads to unexpected behaviors.
            If Not ogridview.IsDataRow(selectedRow) Then
                ' A selected group row is passed over; the selected rows after it are still framed.
                Continue For
            End If
            Dim rowInfo As GridRowInfo = viewInfo.GetGridRowInfo(selectedRow)

            ' If the focused row is in the bound mode, the RowInfo.Bounds property value is an empty rectangle.
            If rowInfo Is Nothing Then
                ' Nothing is returned for rows scrolled out of view, which are passed over too.
                Continue For
            End If
            Dim rect As Rectangle = rowInfo.DataBounds
            ' Shrinks the rectangle by 1 px on each side, so a 200x20 row at (0,0) is framed at
            ' (1,1) with size 198x18.
            rect.Inflate(-1, -1)
            Using pen As New Pen(Brushes.Black, 2.0F)
                e.Graphics.DrawRectangle(pen, rect)
            End Using
        Next selectedRow
    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value fits inside a quoted SQL literal, and treats Nothing as
    ''' "": O'Brien becomes O''Brien.
    ''' </summary>
    Private Shared Function SqlTexto(ByVal valor As String) As String
        Return If(valor, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Replaces the grid's data with the result of the stored query. The user's query is used when
    ''' found, otherwise the 'DEFAULT' one. Callers run configuraGrid afterwards, because the
    ''' columns are rebuilt.
    ''' </summary>
    Public Sub LlenaGrid()
        Try
            Dim ds As New DataSet
            apendm.OpenConnection()
            Dim conf As String
            conf = apendm.ExecuteScalarQueryStr("select zalmetec_vista from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' and ZALMETEC_USER='" & SqlTexto(user) & "'", False)

            If conf Is Nothing Then
                conf = apendm.ExecuteScalarQueryStr("select zalmetec_vista from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' AND ZALMETEC_USER='DEFAULT'", False)
            End If
            If parm1 <> "" Then
                ' String.Replace replaces every occurrence of the placeholder, not just the first.
                conf = conf.Replace("@PARM1@", parm1)
            End If

            ds = apendm.ExecuteQueryDS(conf, False)

            GridControl1.BeginUpdate()
            Try
                ' Columns are cleared so that binding the new table creates them again from its
                ' fields. configuraGrid matches those new columns by name.
                Me.GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
                GridControl1.Refresh()

                Me.GridControl1.DataSource = ds.Tables(0)

                GridControl1.EndUpdate()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            apendm.CloseConnection()
        End Try

    End Sub

    Private Sub BTFILTRAS_Click(sender As Object, e As EventArgs)
        GridView1.ShowFilterEditor(Nothing)
    End Sub


    ''' <summary>
    ''' Overridable, so a subclass can replace what the new button does; by default it calls
    ''' DoNuevo.
    ''' </summary>
    Public Overridable Sub BTNUEVOS_Click(sender As Object, e As EventArgs)
        DoNuevo()
    End Sub

    Private Sub BTSALES_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Grid height is the client height minus GRUPSEL, minus the button group in Mantenimiento
    ''' mode. With a client height of 600, buttons of 40 and GRUPSEL of 60, that is 500; in other
    ''' modes it is 540.
    ''' </summary>
    Private Sub FormZalmetecSelecciona_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Dim altabotones As Integer = 0
        If Mode = modos.Mantenimiento Then
            altabotones = GRUPOBOTON.Height
        End If
        GridControl1.Height = Me.ClientSize.Height - altabotones - GRUPSEL.Height
    End Sub

    ''' <summary>
    ''' Also reached from btnOk_Click outside MultiSeleccion mode, and from Enter through that
    ''' method. In MultiSeleccion mode with rows selected, the shown branch does nothing.
    ''' </summary>
    Private Sub GridControl1_DoubleClick() Handles GridControl1.DoubleClick
        If modo = modos.MultiSeleccion And GridView1.SelectedRowsCount > 0 Then
            'rutina de multiseleccion
        Else
            If GridView1.SelectedRowsCount > 0 Then
                Dim retorno As String
                retorno = ""
                Dim foundRows() As Integer
                foundRows = GridView1.GetSelectedRows()
                Dim rowHandle As Integer
                ' Each pass overwrites retorno, so the last selected row's value is the one passed
                ' on.
                For Each rowHandle In foundRows
                    Dim row As System.Data.DataRowView
                    row = CType(GridView1.GetRow(rowHandle), System.Data.DataRowView)
                    ' A group row has no data row behind it and returns nothing: no choice is made.
                    If row Is Nothing Then Exit Sub
                    retorno = row(camporet)
                Next
                DobleClick(retorno)
            End If
        End If

    End Sub


    ''' <summary>
    ''' With no rows the layout is not saved, so the previously stored layout stays.
    ''' </summary>
    Private Sub FormZalmetecSelecciona_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If GridView1.RowCount > 0 Then guardar_grid()
    End Sub

    ''' <summary>
    ''' Saves the layout as XML, doubles its quotes for the literal, and strips the MRUFilters and
    ''' FindFilterText elements. It then updates the screen and user row with the window size. The
    ''' 11 is the length of "&lt;/property&gt;": start 100 and closing tag at 150 remove 61
    ''' characters, up to and including that tag.
    ''' </summary>
    Private Sub guardar_grid()

        apendm.OpenConnection()

        Dim posfila, posfila2 As Integer
        Try

            ' Column filters are cleared first, so they are not part of the stored layout.
            GridView1.ClearColumnsFilter()
            GridView1.OptionsLayout.StoreDataSettings = False
            GridView1.OptionsLayout.StoreDataSettings = True

            Dim memstream As MemoryStream = New MemoryStream()
            Me.GridView1.SaveLayoutToStream(memstream)
            memstream.Position = 0
            Dim sr As StreamReader = New StreamReader(memstream)

            Dim configstr As String
            configstr = sr.ReadToEnd()
            configstr = configstr.Replace("'", "''")
            If configstr.IndexOf("MRU") > 0 Then
                posfila = configstr.IndexOf("<property name=""MRUFilters"">")
                posfila2 = configstr.IndexOf("</property>", posfila)
                configstr = configstr.Remove(posfila, posfila2 - posfila + 11)
            End If
            ' The self-closing empty FindFilterText element has nothing to remove; only an element
            ' with search text is cut out.
            If configstr.IndexOf("FindFilterText") > 0 And configstr.IndexOf("<property name=""FindFilterText"" />") < 0 Then
                posfila = configstr.IndexOf("<property name=""FindFilterText"">")
                posfila2 = configstr.IndexOf("</property>", posfila)
                configstr = configstr.Remove(posfila, posfila2 - posfila + 11)
            End If

            apendm.ExecuteScalarQuery("update zalmetec_vistasconfig set zalmetec_winalto=" & Me.Height.ToString & ", zalmetec_winancho=" & Me.Width.ToString & ", ZALMETEC_STREAMCONFIG='" & configstr & "' where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' and zalmetec_user='" & SqlTexto(user) & "'", False)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            apendm.CloseConnection()
        End Try
    End Sub

    Private Sub btnFiltra_Click_1(sender As Object, e As EventArgs) Handles btnFiltra.Click
        GridView1.ShowFilterEditor(Nothing)
    End Sub

    ''' <summary>
    ''' In MultiSeleccion mode DobleClick gets a List(Of String) of the return-column values of the
    ''' selected data rows. Otherwise the double-click path passes a single String, so DobleClick
    ''' must handle both types.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If modo = modos.MultiSeleccion And GridView1.SelectedRowsCount > 0 Then
            Dim retorno As New List(Of String)
            Dim foundRows() As Integer
            foundRows = GridView1.GetSelectedRows()
            Dim rowHandle As Integer
            For Each rowHandle In foundRows
                Dim row As System.Data.DataRowView
                row = CType(GridView1.GetRow(rowHandle), System.Data.DataRowView)
                ' Checked group rows have no data row behind them.
                If row Is Nothing Then Continue For
                retorno.Add(row(camporet))
            Next
            DobleClick(retorno)
        Else
            GridControl1_DoubleClick()
        End If

    End Sub

    ''' <summary>
    ''' Writes export.xls into the chosen folder, then opens it with the program Windows has
    ''' associated with that file type.
    ''' </summary>
    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        Try

            Dim llocaldir As String
            llocaldir = ""
            Dim FolderBrowserDialog As New FolderBrowserDialog
            FolderBrowserDialog.RootFolder = System.Environment.SpecialFolder.Desktop
            FolderBrowserDialog.SelectedPath = 0
            FolderBrowserDialog.Description = "Ruta dónde guardar el archivo"
            If (FolderBrowserDialog.ShowDialog() = DialogResult.OK) Then
                llocaldir = FolderBrowserDialog.SelectedPath
                GridView1.ExportToXls(llocaldir & "/export.xls")
                Process.Start(llocaldir & "/export.xls")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deleting the row makes the next configuraGrid insert a fresh default row. The UPDATE that
    ''' guardar_grid runs while this form closes finds no row, so nothing is stored until then.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        Dim dialogResult As DialogResult = MessageBox.Show("Se va a reiniciar la configuración visual de esta ventana", "Reiniciar Configuración", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If dialogResult = System.Windows.Forms.DialogResult.Yes Then
            apendm.OpenConnection()
            Try
                apendm.ExecuteScalarQuery("delete from ZALMETEC_VISTASCONFIG where ZALMETEC_CODPAN='" & SqlTexto(pantalla) & "' and ZALMETEC_USER='" & SqlTexto(user) & "'", False)
                Me.Size = Me.DefaultSize()
                Me.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                apendm.CloseConnection()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected rows from the grid's bound table only; no SQL runs here.
    ''' </summary>
    Public Sub deleteSelectedRow()
        GridView1.DeleteSelectedRows()
    End Sub

    Private Sub btn_nuevo_click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        DoNuevo()
    End Sub

    ''' <summary>
    ''' Takes the return-column value from the last selected row through GetRowCellValue and passes
    ''' it to DoEditar.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If GridView1.SelectedRowsCount > 0 Then
            Dim retorno As String
            retorno = ""
            Dim foundRows() As Integer
            foundRows = GridView1.GetSelectedRows()
            Dim rowHandle As Integer
            For Each rowHandle In foundRows
                retorno = GridView1.GetRowCellValue(rowHandle, camporet)
            Next
            DoEditar(retorno)
        End If
    End Sub

    ''' <summary>
    ''' Same selection rule as btnEdit_Click: DoBorra gets the last selected row's value.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If GridView1.SelectedRowsCount > 0 Then
            Dim retorno As String
            retorno = ""
            Dim foundRows() As Integer
            foundRows = GridView1.GetSelectedRows()
            Dim rowHandle As Integer
            For Each rowHandle In foundRows
                retorno = GridView1.GetRowCellValue(rowHandle, camporet)
            Next
            DoBorra(retorno)
        End If
    End Sub

    ''' <summary>
    ''' Saves the current layout first, so configuraGrid restores it after the reload. The text is
    ''' quoted so the find filter matches it as one phrase: "tornillo 8" is searched as a whole, not
    ''' as two words.
    ''' </summary>
    Private Sub buscar_grid(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        If GridView1.RowCount > 0 Then guardar_grid()
        LlenaGrid()
        configuraGrid()
        GridView1.ApplyFindFilter("""" & Trim(tbTextToFind.Text) & """")
    End Sub

    ''' <summary>
    ''' Returns focus to the search box every time the window becomes active.
    ''' </summary>
    Private Sub FormZalmetecSelecciona_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        tbTextToFind.Focus()
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the search and moves focus to the grid; Enter anywhere else
    ''' acts as OK. F5 repeats the search with the current text. SuppressKeyPress keeps Enter from
    ''' reaching the focused control.
    ''' </summary>
    Private Sub FormZalmetecSelecciona_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            If tbTextToFind.Focused Then
                buscar_grid(Nothing, Nothing)
                GridView1.Focus()
            Else
                btnOk_Click(Nothing, Nothing)
            End If
        ElseIf e.KeyCode = Keys.F5 Then
            buscar_grid(Nothing, Nothing)
        End If
    End Sub
End Class
