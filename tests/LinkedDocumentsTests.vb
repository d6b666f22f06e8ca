' Documents linked to a record (ZALMETEC_VINCULCAB/VINCULTIP/VINCULDET) through the control,
' the V1 and V3 forms, their dialogs and the paste dialog, on the SQL Server stand-in and a temporary
' folder. Programs the code starts (iexplore.exe, explorer.exe) are scripts first on PATH that log what
' they are handed. Mono 6.8 opens a document with Process.Start only when the file itself can run (its
' xdg-open fallback gives up before starting it), so the linked documents here are scripts that log
' their own path when opened.
Imports System.Diagnostics
Imports System.Windows.Forms
Imports WeltaRex
Imports Zalmetec

Public Class LinkedDocumentsTests
    Implements IDisposable

    Private ReadOnly db As String = CreateSchemaDatabase("LNK")
    Private ReadOnly conn As String = ConnectionString(db)
    Private ReadOnly tmp As String = Path.Combine(Path.GetTempPath(), "wrx-links-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly oldPath As String = Environment.GetEnvironmentVariable("PATH")
    Private ReadOnly oldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
    Private ReadOnly hosts As New List(Of Form)

    ''' <summary>C001's folder: RUTA's root plus CLIENTES.CARPETA.</summary>
    Private ReadOnly Property Folder As String
        Get
            Return Path.Combine(tmp, "docs", "C001")
        End Get
    End Property

    Private ReadOnly Property Log As String
        Get
            Return Path.Combine(tmp, "opened.log")
        End Get
    End Property

    Public Sub New()
        ' The root ends in "/" before the "\@@CARPETA" segment the code splits on, so the folder
        ' survives Mono's shell-style splitting of the arguments handed to explorer.exe.
        Rows("CREATE TABLE CLIENTES (CODCLI varchar(20) NOT NULL PRIMARY KEY, CARPETA varchar(255) NULL);" &
             "INSERT INTO CLIENTES VALUES ('C001', ' C001 ');" &
             "INSERT INTO ZALMETEC_VINCULCAB (ZALMETEC_MANTENIMIENTO, ZALMETEC_CAMPOCLAVEMANT, ZALMETEC_RUTA) VALUES ('CLIENTES', 'CODCLI', @p0);" &
             "INSERT INTO ZALMETEC_VINCULTIP VALUES ('CLIENTES', 'Docs', 'Documentos', 'FIC'), ('CLIENTES', 'Fotos', 'Imagenes', 'FIC')," &
             " ('CLIENTES', 'Carpetas', 'Carpeta', 'CAR'), ('CLIENTES', 'Web', 'URL', 'WEB');" &
             "INSERT INTO ZALMETEC_CONFIG (ZALMETEC_IDCONFIG, ZALMETEC_DESCCONFIG) VALUES ('S3I_VINCULTIP', 'Imagenes');" &
             "CREATE TABLE VINCULOS (IDENT varchar(20), IDENTHIJO varchar(255), TIPO varchar(20), TIPOHIJO varchar(20), FECHA datetime NULL, ZALMETEC_ONLINE varchar(1) NULL);" &
             "INSERT INTO VINCULOS VALUES ('C001', '/srv/a3/contrato.pdf', 'CLIENTES', 'FICHERO', NULL, NULL);", tmp & "/docs/\@@CARPETA@@")
        Dim bin = Path.Combine(tmp, "bin")
        Directory.CreateDirectory(bin)
        For Each p In {"iexplore.exe", "explorer.exe"}
            Script(Path.Combine(bin, p), "echo """ & p & " $*"" >> '" & Log & "'")
        Next
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(tmp, "config"))
        Globalvar.codUsuario = "ANA"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        hosts.ForEach(Sub(h) h.Dispose())
        Environment.SetEnvironmentVariable("PATH", oldPath)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldConfig)
        Try
            Directory.Delete(tmp, True)
        Catch ex As IOException
        End Try
    End Sub

#Region "Helpers"
    ''' <summary>Runs SQL on the test database with values as @p0, @p1, …; the rows of its first result, if any.</summary>
    Private Function Rows(sql As String, ParamArray values As Object()) As DataRowCollection
        Using c As New SqlClient.SqlConnection(conn), a As New SqlClient.SqlDataAdapter(sql, c)
            For i = 0 To values.Length - 1
                a.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim ds As New DataSet()
            a.Fill(ds)
            Return If(ds.Tables.Count > 0, ds.Tables(0).Rows, Nothing)
        End Using
    End Function

    ''' <summary>Writes an executable shell script.</summary>
    Private Shared Sub Script(file As String, body As String)
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & body & vbLf)
        Process.Start(New ProcessStartInfo("chmod", "+x '" & file & "'") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    ''' <summary>A document to link: a script that, opened, logs the path it was opened by.</summary>
    Private Function Document(name As String) As String
        Dim dir = Path.Combine(tmp, "in")
        Directory.CreateDirectory(dir)
        Dim file = Path.Combine(dir, name)
        Script(file, "echo ""open $(readlink -f ""$0"")"" >> '" & Log & "'")
        Return file
    End Function

    ''' <summary>The lines the started programs logged (waits for them).</summary>
    Private Function Opened(count As Integer) As String()
        Dim until = DateTime.Now.AddSeconds(5)
        Do
            Pump(50)
            Dim lines = If(IO.File.Exists(Log), IO.File.ReadAllLines(Log), New String() {})
            If lines.Length >= count OrElse DateTime.Now > until Then Return lines
        Loop
    End Function

    ''' <summary>Mono's file name for a stored path (the code builds paths with "\").</summary>
    Private Shared Function Real(stored As String) As String
        Return Path.GetFullPath(stored.Replace("\", "/"))
    End Function

    ''' <summary>Focuses the grid row whose link has this description.</summary>
    Private Shared Sub Focus(view As DevExpress.XtraGrid.Views.Grid.GridView, descripcion As String)
        view.FocusedRowHandle = Enumerable.Range(0, view.RowCount).First(Function(h) CType(view.GetRow(h), v10ZalmetecModel.ZALMETEC_VINCULDET).ZALMETEC_DESCRIPCION = descripcion)
    End Sub

    ''' <summary>Calls a control's own protected method (OnDoubleClick, OnDragDrop...), as the mouse or the message loop does.</summary>
    Private Shared Sub Invoke(c As Control, method As String, ParamArray args As Object())
        c.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, args)
    End Sub

    ''' <summary>A key pressed in the control, as the message loop hands it over (ProcessCmdKey).</summary>
    Private Shared Sub Press(c As Control, keys As Keys)
        Invoke(c, "ProcessCmdKey", Message.Create(c.Handle, &H100, CType(keys And Keys.KeyCode, IntPtr), IntPtr.Zero), keys)
    End Sub

    ''' <summary>Double-clicks the grid's rows.</summary>
    Private Shared Sub DoubleClick(grid As DevExpress.XtraGrid.GridControl)
        Invoke(grid.Controls.OfType(Of DataGridView)().Single(), "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs action; the dialog of type T that it opens is handed to answer, which closes it; message
    ''' boxes are accepted and their texts returned. A failure in answer closes the dialog and is
    ''' thrown afterwards.
    ''' </summary>
    Private Shared Function Fill(Of T As Form)(answer As Action(Of T), action As Action) As List(Of String)
        Dim failed As Exception = Nothing
        Dim title = ""
        Dim said = WithModals(Sub(m)
            If TypeOf m IsNot T Then
                Accept(m)
                Return
            End If
            title = m.Text & ": "
            Try
                answer(DirectCast(m, T))
            Catch ex As Exception
                failed = ex
                m.Close()
            End Try
        End Sub, action)
        If failed IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failed).Throw()
        Return said.Where(Function(x) Not x.StartsWith(title)).ToList()
    End Function

    ''' <summary>Shows the form (no message may come up while it loads), runs body, closes it.</summary>
    Private Shared Sub Show(f As Form, body As Action)
        Try
            Assert.Empty(WithModals(AddressOf Accept, Sub()
                                                          f.Show()
                                                          Pump()
                                                      End Sub))
            body()
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Eliminar on a link, answered Yes: its row leaves the table and the grid, its file stays.</summary>
    Private Sub Delete(view As DevExpress.XtraGrid.Views.Grid.GridView, descripcion As String, item As ToolStripItem, file As String)
        Focus(view, descripcion)
        Dim before = view.RowCount
        WithModals(Sub(m) m.DialogResult = DialogResult.Yes, Sub() item.PerformClick())
        Assert.Empty(Rows("SELECT * FROM ZALMETEC_VINCULDET WHERE ZALMETEC_DESCRIPCION = @p0", descripcion))
        Assert.Equal(before - 1, view.RowCount)
        Assert.True(IO.File.Exists(file))
    End Sub

    ''' <summary>Stores C001's link "Oferta" with no user (as the control does when given none) nor date.</summary>
    Private Sub StoreLink()
        Rows("INSERT INTO ZALMETEC_VINCULDET (ZALMETEC_ID, ZALMETEC_CLAVE, ZALMETEC_MANTENIMIENTO, ZALMETEC_TIPOARCHIVO, ZALMETEC_DESCRIPCION, ZALMETEC_NOMBREARCHIVO) " &
             "VALUES (7, 'C001', 'CLIENTES', 'Documentos', 'Oferta', '/srv/docs/oferta.pdf')")
    End Sub
#End Region

    <Fact>
    Public Sub V1_AddsOpensEditsAndDeletesLinks()
        Dim plano = Document("plano.pdf")
        Dim f As New FormZalmetecGestionVinculosV1DEV("CLIENTES", "C001", conn, "", "ANA")
        Show(f, Sub()
            ' "Añadir archivo" copies a file into the record's folder, under its type's sub-folder;
            ' a web link (type "URL") is stored as typed.
            For Each t In {({"Documentos", "Plano", plano}), ({"URL", "Ficha", "http://example.com/f?c=C001"})}
                Assert.Empty(Fill(Of frmAddEditVinculosV1DEV)(Sub(d)
                    d.cbtipos.EditValue = t(0)
                    d.txtDescripcion.Text = t(1)
                    d.txtArchivo.Text = t(2)
                    d.buttGrabar.PerformClick()
                End Sub, Sub() f.buttNuevo.PerformClick()))
            Next
            Dim stored = Path.Combine(Folder, "Docs", "plano.pdf")
            Dim r = Rows("SELECT ZALMETEC_ID, ZALMETEC_NOMBREARCHIVO, ZALMETEC_TIPOARCHIVO, ZALMETEC_CLAVE, ZALMETEC_USER FROM ZALMETEC_VINCULDET ORDER BY ZALMETEC_ID")
            Assert.Equal({"1", stored, "Documentos", "C001", "ANA"}, {r(0)(0).ToString(), Real(r(0)(1)), r(0)(2), r(0)(3), r(0)(4)})
            Assert.Equal("http://example.com/f?c=C001", r(1)(1))
            Assert.True(IO.File.Exists(stored))
            Assert.True(IO.File.Exists(plano))
            Assert.Equal(2, f.GridViewVinculos.RowCount)

            ' Double-click opens the file, or the address in iexplore.exe; the menu opens its folder.
            Focus(f.GridViewVinculos, "Plano")
            DoubleClick(f.GridControlVinculos)
            f.AbrirCarpetaRaizToolStripMenuItem.PerformClick()
            Focus(f.GridViewVinculos, "Ficha")
            DoubleClick(f.GridControlVinculos)
            Assert.Equal({"explorer.exe /n,/e," & Path.Combine(Folder, "Docs"), "iexplore.exe http://example.com/f?c=C001", "open " & stored},
                         Opened(3).OrderBy(Function(x) x))

            ' Editar shows the link; a new description is saved.
            Focus(f.GridViewVinculos, "Plano")
            Dim tipo As Object = Nothing
            Fill(Of frmAddEditVinculosV1DEV)(Sub(d)
                tipo = d.cbtipos.EditValue
                d.txtDescripcion.Text = "Plano nuevo"
                d.buttGrabar.PerformClick()
            End Sub, Sub() f.EditarToolStripMenuItem.PerformClick())
            Assert.Equal("Documentos", tipo)
            Assert.Equal("Plano nuevo", Rows("SELECT ZALMETEC_DESCRIPCION FROM ZALMETEC_VINCULDET WHERE ZALMETEC_ID = 1")(0)(0))
            ' Another file picked for the link is copied in and stored.
            Focus(f.GridViewVinculos, "Plano nuevo")
            Assert.Empty(Fill(Of frmAddEditVinculosV1DEV)(Sub(d)
                d.txtArchivo.Text = Document("plano2.pdf")
                d.buttGrabar.PerformClick()
            End Sub, Sub() f.EditarToolStripMenuItem.PerformClick()))
            Dim stored2 = Path.Combine(Folder, "Docs", "plano2.pdf")
            Assert.Equal(stored2, Real(Rows("SELECT ZALMETEC_NOMBREARCHIVO FROM ZALMETEC_VINCULDET WHERE ZALMETEC_ID = 1")(0)(0)))
            Assert.True(IO.File.Exists(stored2))

            Delete(f.GridViewVinculos, "Plano nuevo", f.EliminarToolStripMenuItem, stored2)
        End Sub)
    End Sub

    ''' <summary>
    ''' No link is saved when its file can't be put in place: the record's folder can't be found
    ''' (C999 has no CLIENTES row), or the copy fails (a folder stands where the file would go). The
    ''' dialog stays open, and a pasted document stays in AppData.
    ''' </summary>
    <Fact>
    Public Sub NoLinkIsSavedWhenItsFileCannotBePutInPlace()
        Directory.CreateDirectory(Path.Combine(Folder, "Fotos", "Rotura.pdf"))
        Directory.CreateDirectory(Path.Combine(Folder, "Docs", "plano.pdf"))
        For Each key In {"C999", "C001"}
            Dim f As New FormZalmetecGestionVinculosV1DEV("CLIENTES", key, conn, "", "ANA")
            Show(f, Sub()
                ' The dialogs' own messages come while they are open, so they are answered in there
                ' (the first window seen then is the dialog itself).
                Dim said As List(Of String) = Nothing
                Assert.Empty(Fill(Of FormPasteImages)(Sub(p)
                    p.txtDescripcion.Text = "Rotura"
                    said = WithModals(Sub(m) If m IsNot p Then Accept(m), Sub() p.buttguardar.PerformClick()).Skip(1).ToList()
                    p.Close()
                End Sub, Sub() f.buttAñadirConImagen.PerformClick()))
                Assert.Contains(If(key = "C999", "Error en consulta de directorio raiz", "Error en files_MueveArchivo"), said.Single())
                If key = "C001" Then
                    Assert.Empty(Fill(Of frmAddEditVinculosV1DEV)(Sub(d)
                        d.cbtipos.EditValue = "Documentos"
                        d.txtDescripcion.Text = "Plano"
                        d.txtArchivo.Text = Document("plano.pdf")
                        said = WithModals(Sub(m) If m IsNot d Then Accept(m), Sub() d.buttGrabar.PerformClick()).Skip(1).ToList()
                        d.Close()
                    End Sub, Sub() f.buttNuevo.PerformClick()))
                    Assert.Contains("Error en files_MueveArchivo", said.Single())
                End If
            End Sub)
            Assert.Empty(Rows("SELECT * FROM ZALMETEC_VINCULDET"))
            Assert.True(IO.File.Exists(Path.Combine(tmp, "config", "BriletorDocs", "Rotura.pdf")))
        Next
    End Sub

    <Fact>
    Public Sub V1_DroppedFileOpensTheAddDialogWithTheConfiguredType()
        Dim foto = Document("foto.jpg")
        Dim f As New FormZalmetecGestionVinculosV1DEV("CLIENTES", "C001", conn, "", "ANA")
        Show(f, Sub()
            Dim rowsView = f.GridControlVinculos.Controls.OfType(Of DataGridView)().Single()
            Dim drag = Function(files As String()) New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 10, 10, DragDropEffects.All, DragDropEffects.None)
            Dim over = drag({foto, foto})
            Invoke(rowsView, "OnDragOver", over)
            Assert.Equal(DragDropEffects.None, over.Effect)
            over = drag({foto})
            Invoke(rowsView, "OnDragOver", over)
            Assert.Equal(DragDropEffects.All, over.Effect)
            Dim shown As String() = Nothing
            Assert.Empty(Fill(Of frmAddEditVinculosV1DEV)(Sub(d)
                shown = {d.txtArchivo.Text, d.cbtipos.EditValue}
                d.txtDescripcion.Text = "Fachada"
                d.buttGrabar.PerformClick()
            End Sub, Sub() Invoke(rowsView, "OnDragDrop", drag({foto}))))
            Assert.Equal({foto, "Imagenes"}, shown)
            Dim r = Rows("SELECT ZALMETEC_NOMBREARCHIVO, ZALMETEC_TIPOARCHIVO FROM ZALMETEC_VINCULDET")
            Assert.Equal({Path.Combine(Folder, "Fotos", "foto.jpg"), "Imagenes"}, {Real(r(0)(0)), r(0)(1)})
            Assert.True(IO.File.Exists(Path.Combine(Folder, "Fotos", "foto.jpg")))
        End Sub)
    End Sub

    ''' <summary>
    ''' Text and image are pasted from the clipboard with Ctrl+V and Shift+Insert. Mono's X11
    ''' clipboard gives no image set as a Bitmap (Clipboard.SetImage), so the image goes on it as a
    ''' PNG stream, which it does give.
    ''' </summary>
    <Fact>
    Public Sub PastedImageAndTextAreSavedAsPdfAndLinked()
        Dim f As New FormZalmetecGestionVinculosV1DEV("CLIENTES", "C001", conn, "", "ANA")
        Show(f, Sub()
            Assert.Empty(Fill(Of FormPasteImages)(Sub(p)
                Clipboard.SetText("Averia en la puerta" & vbLf)
                Press(p.richcontrol, Keys.Control Or Keys.V)
                Using bmp As New Drawing.Bitmap(40, 30), ms As New MemoryStream()
                    bmp.Save(ms, Drawing.Imaging.ImageFormat.Png)
                    Clipboard.SetData("PNG", ms)
                    Press(p.richcontrol, Keys.Shift Or Keys.Insert)
                End Using
                Assert.Equal("Averia en la puerta" & vbLf & ChrW(&H2460), p.richcontrol.Text)
                p.txtDescripcion.Text = "Averia"
                p.buttguardar.PerformClick()
            End Sub, Sub() f.buttAñadirConImagen.PerformClick()))
            Dim pdf = Path.Combine(Folder, "Fotos", "Averia.pdf")
            Dim r = Rows("SELECT ZALMETEC_NOMBREARCHIVO, ZALMETEC_TIPOARCHIVO, ZALMETEC_DESCRIPCION FROM ZALMETEC_VINCULDET")
            Assert.Equal({pdf, "Imagenes", "Averia"}, {Real(r(0)(0)), r(0)(1), r(0)(2)})
            Dim content = Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(pdf))
            Assert.StartsWith("%PDF", content)
            Assert.Contains("/Subtype/Image/", content)
            Assert.False(IO.File.Exists(Path.Combine(tmp, "config", "BriletorDocs", "Averia.pdf")))
            Assert.Equal(1, f.GridViewVinculos.RowCount)
        End Sub)
    End Sub

    <Fact>
    Public Sub V3_ListsBothKindsAddsThreeTypesOpensEditsAndDeletes()
        Dim informe = Document("informe.pdf")
        Dim f As New FormZalmetecGestionVinculosV3DEV("CLIENTES", "C001", conn, "ANA")
        Show(f, Sub()
            Assert.Equal(1, f.GridViewVinculos.RowCount)
            ' Añadir stores the path as given, whatever the type; nothing is copied.
            For Each t In {({"Documentos", "Informe", informe}), ({"Carpeta", "Expediente", Path.Combine(tmp, "in")}), ({"URL", "Ficha", "http://example.com/c001"})}
                Assert.Empty(Fill(Of frmAddEditVinculosV3DEV)(Sub(d)
                    d.cbtipos.EditValue = t(0)
                    d.txtDescripcion.Text = t(1)
                    d.txtArchivo.Text = t(2)
                    d.buttGrabar.PerformClick()
                End Sub, Sub() f.buttNuevo.PerformClick()))
            Next
            Dim r = Rows("SELECT ZALMETEC_ID, ZALMETEC_TIPOARCHIVO, ZALMETEC_NOMBREARCHIVO FROM ZALMETEC_VINCULDET ORDER BY ZALMETEC_ID")
            Assert.Equal({"1 Documentos " & informe, "2 Carpeta " & Path.Combine(tmp, "in"), "3 URL http://example.com/c001"},
                         r.Cast(Of DataRow)().Select(Function(x) String.Join(" ", x.ItemArray)))
            Assert.False(Directory.Exists(Folder))
            Assert.Equal(4, f.GridViewVinculos.RowCount)

            ' Double-click opens a file with Process.Start and an address in iexplore.exe.
            Focus(f.GridViewVinculos, "Informe")
            DoubleClick(f.GridControlVinculos)
            Focus(f.GridViewVinculos, "Ficha")
            DoubleClick(f.GridControlVinculos)
            Assert.Equal({"iexplore.exe http://example.com/c001", "open " & informe}, Opened(2).OrderBy(Function(x) x))

            ' Editar changes the stored path; the host's own rows can't be deleted.
            Focus(f.GridViewVinculos, "Expediente")
            Dim shown As String = Nothing
            Assert.Empty(Fill(Of frmAddEditVinculosV3DEV)(Sub(d)
                shown = d.txtArchivo.Text
                d.txtArchivo.Text = tmp
                d.buttGrabar.PerformClick()
            End Sub, Sub() f.EditarToolStripMenuItem.PerformClick()))
            Assert.Equal(Path.Combine(tmp, "in"), shown)
            Assert.Equal(tmp, Rows("SELECT ZALMETEC_NOMBREARCHIVO FROM ZALMETEC_VINCULDET WHERE ZALMETEC_ID = 2")(0)(0))
            Focus(f.GridViewVinculos, "Vinculos A3ERP")
            Assert.Contains("No se puede eliminar un vinculo de a3erp", WithModals(AddressOf Accept, Sub() f.EliminarToolStripMenuItem1.PerformClick()).Single())
            Assert.Equal(1, Rows("SELECT * FROM VINCULOS").Count)

            Delete(f.GridViewVinculos, "Informe", f.EliminarToolStripMenuItem1, informe)
        End Sub)
    End Sub

    ''' <summary>Own links keep the flag in ZALMETEC_VINCULDET, the host's in VINCULOS.</summary>
    <Fact>
    Public Sub V3_MarksAndUnmarksLinksForThePortalInBothTables()
        StoreLink()
        Dim f As New FormZalmetecGestionVinculosV3DEV("CLIENTES", "C001", conn, "ANA")
        Dim stored = Function() Rows("SELECT ZALMETEC_ONLINE FROM ZALMETEC_VINCULDET")(0)(0).ToString() & Rows("SELECT ZALMETEC_ONLINE FROM VINCULOS")(0)(0).ToString()
        Show(f, Sub()
            For Each d In {"Oferta", "Vinculos A3ERP"}
                Focus(f.GridViewVinculos, d)
                f.MarcarVisibleIntranetToolStripMenuItem.PerformClick()
                Focus(f.GridViewVinculos, d)
                Assert.True(CType(f.GridViewVinculos.GetFocusedRow(), v10ZalmetecModel.ZALMETEC_VINCULDET).VisibleOnline)
            Next
            Assert.Equal("TT", stored())
            Focus(f.GridViewVinculos, "Vinculos A3ERP")
            f.DesmarcarVisibleIntranetToolStripMenuItem.PerformClick()
            Assert.Equal("TF", stored())
            Focus(f.GridViewVinculos, "Oferta")
            f.DesmarcarVisibleIntranetToolStripMenuItem.PerformClick()
            Assert.Equal("FF", stored())
        End Sub)
    End Sub

    ''' <summary>A link stored with no user or date is listed.</summary>
    <Fact>
    Public Sub V1AndV3_ListLinksStoredWithoutUserOrDate()
        StoreLink()
        Dim v1 As New FormZalmetecGestionVinculosV1DEV("CLIENTES", "C001", conn, "", "ANA")
        Show(v1, Sub() Assert.Equal(1, v1.GridViewVinculos.RowCount))
        Dim v3 As New FormZalmetecGestionVinculosV3DEV("CLIENTES", "C001", conn, "ANA")
        Show(v3, Sub() Assert.Equal(2, v3.GridViewVinculos.RowCount))
    End Sub

    ''' <summary>The control on a host form, set to customer C001.</summary>
    Private Function Control(Optional key As String = "C001", Optional path As String = "") As grZalmetecGestionVinculos
        Dim c As New grZalmetecGestionVinculos With {.Dock = DockStyle.Fill}
        Dim host As New Form With {.ClientSize = New Drawing.Size(700, 500)}
        hosts.Add(host)
        host.Controls.Add(c)
        c.setdc("CLIENTES", key, EntityConnectionString(db), "ANA", path)
        Return c
    End Function

    ''' <summary>Clicks the control's grid cell that shows this text.</summary>
    Private Shared Function ClickCell(c As grZalmetecGestionVinculos, text As String) As DataGridViewCell
        Pump()
        Dim v = c.GRIDCABE.Controls.OfType(Of DataGridView)().Single()
        v.CurrentCell = v.Rows.Cast(Of DataGridViewRow)().SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)()).First(Function(x) Equals(x.Value, text))
        Return v.CurrentCell
    End Function

    Private Shared Sub DoubleClickCell(c As grZalmetecGestionVinculos, text As String)
        Dim cell = ClickCell(c, text)
        Invoke(cell.DataGridView, "OnCellDoubleClick", New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex))
    End Sub

    <Fact>
    Public Sub Control_MovesAFileInOpensEditsAndDeletesIt()
        Dim plano = Document("plano.pdf")
        Dim c = Control()
        Show(c.ParentForm, Sub()
            ' BTALTA opens the panel; BTGRABA moves the file into the record's folder.
            c.BTALTA.PerformClick()
            c.CBTIPO.SelectedValue = "Documentos"
            c.TBDESCRIP.TextBoxArea.Text = "Plano"
            c.TBFILE.TextBoxArea.Text = plano
            c.BTGRABA.PerformClick()
            Dim stored = Path.Combine(Folder, "Docs", "plano.pdf")
            Dim r = Rows("SELECT ZALMETEC_ID, ZALMETEC_NOMBREARCHIVO, ZALMETEC_TIPOARCHIVO, ZALMETEC_CLAVE, ZALMETEC_USER FROM ZALMETEC_VINCULDET")
            Assert.Equal({"1", stored, "Documentos", "C001", "ANA"}, {r(0)(0).ToString(), Real(r(0)(1)), r(0)(2), r(0)(3), r(0)(4)})
            Assert.True(IO.File.Exists(stored))
            Assert.False(IO.File.Exists(plano))
            Assert.Equal(1, c.GRIDCABE.DataRows.Count)

            ' The file-name cell opens the file; BTRAIZ opens the record's folder.
            DoubleClickCell(c, r(0)(1))
            c.BTRAIZ.PerformClick()
            Assert.Equal({"explorer.exe /n,/e," & Folder, "open " & stored}, Opened(2).OrderBy(Function(x) x))

            ' Another cell loads the link into the panel; with the same file, BTGRABA saves description and type and the file stays.
            DoubleClickCell(c, "Plano")
            Assert.Equal(r(0)(1), c.TBFILE.TextBoxArea.Text)
            c.TBDESCRIP.TextBoxArea.Text = "Plano firmado"
            c.CBTIPO.SelectedValue = "Imagenes"
            c.BTGRABA.PerformClick()
            r = Rows("SELECT ZALMETEC_DESCRIPCION, ZALMETEC_TIPOARCHIVO, ZALMETEC_NOMBREARCHIVO FROM ZALMETEC_VINCULDET")
            Assert.Equal({"Plano firmado", "Imagenes", stored}, {r(0)(0), r(0)(1), Real(r(0)(2))})
            ' Another file picked in TBFILE is moved into the type's sub-folder and stored.
            DoubleClickCell(c, "Plano firmado")
            Dim plano2 = Document("plano2.pdf")
            c.TBFILE.TextBoxArea.Text = plano2
            c.BTGRABA.PerformClick()
            Dim stored2 = Path.Combine(Folder, "Fotos", "plano2.pdf")
            Assert.Equal(stored2, Real(Rows("SELECT ZALMETEC_NOMBREARCHIVO FROM ZALMETEC_VINCULDET")(0)(0)))
            Assert.True(IO.File.Exists(stored2))
            Assert.False(IO.File.Exists(plano2))

            ' BTBORRA, answered Yes, deletes the row; the file stays.
            ClickCell(c, "Plano firmado")
            WithModals(Sub(m) m.DialogResult = DialogResult.Yes, Sub() c.BTBORRA.PerformClick())
            Assert.Empty(Rows("SELECT * FROM ZALMETEC_VINCULDET"))
            Assert.Equal(0, c.GRIDCABE.DataRows.Count)
            Assert.True(IO.File.Exists(stored2))
            ' With no row to delete, BTBORRA asks nothing.
            Assert.Empty(WithModals(AddressOf Accept, Sub() c.BTBORRA.PerformClick()))

            ' A save that fails, here a link deleted meanwhile, is reported and the panel stays open.
            c.AltaArchivo("Nota", "", Document("nota.txt"), "Documentos", True)
            c.BTREFRESH.PerformClick()
            DoubleClickCell(c, "Nota")
            Rows("DELETE FROM ZALMETEC_VINCULDET")
            Assert.Single(WithModals(AddressOf Accept, Sub() c.BTGRABA.PerformClick()))
            Assert.True(c.PANEL.Visible)
            ' A listing that fails is reported too.
            Rows("DROP TABLE ZALMETEC_VINCULDET")
            Assert.Contains("zalmetec_vinculdet", WithModals(AddressOf Accept, Sub() c.BTREFRESH.PerformClick()).Single(), StringComparison.OrdinalIgnoreCase)

            ' BTSALIR closes the control; the host form stays.
            Dim host = c.ParentForm
            c.BTSALIR.PerformClick()
            Assert.True(c.IsDisposed)
            Assert.False(host.IsDisposed)
        End Sub)
    End Sub

    ''' <summary>
    ''' The root folder: RUTA's last segment names the record's column (its value trimmed), or the
    ''' path the host gives is put under RUTA unless it holds it already.
    ''' </summary>
    <Fact>
    Public Sub RootFolderComesFromTheColumnNamedInRuta()
        Rows("INSERT INTO CLIENTES VALUES ('O''B', 'OBRIEN')")
        Assert.Equal(Folder, Real(Control().raiz))
        Assert.Equal(Path.Combine(tmp, "docs", "OBRIEN"), Real(Control("O'B").raiz))
        Dim ruta = tmp & "/docs/\@@CARPETA@@"
        Assert.Equal(ruta & "\extra", Control(path:="\extra").raiz)
        Assert.Equal(ruta & "\extra", Control(path:=ruta & "\extra").raiz)
        Dim c As grZalmetecGestionVinculos = Nothing
        Dim said = WithModals(AddressOf Accept, Sub() c = Control("C999"))
        Assert.Contains("Error en consulta de directorio raiz", said.Single())
        Assert.Null(c.raiz)
    End Sub

    ''' <summary>
    ''' A new link's id is the highest of the whole table plus one (1 in an empty table); its file
    ''' goes into the type's sub-folder.
    ''' </summary>
    <Fact>
    Public Sub NewLinkTakesNextIdAndItsTypesSubFolder()
        Dim c = Control()
        Dim foto = Document("foto.jpg")
        c.AltaArchivo("Foto", "", foto, "Imagenes", False)
        Assert.Equal(1, Rows("SELECT ZALMETEC_ID FROM ZALMETEC_VINCULDET")(0)(0))
        Rows("UPDATE ZALMETEC_VINCULDET SET ZALMETEC_CLAVE = 'C002', ZALMETEC_ID = 41")
        c.AltaArchivo("Otro", "", foto, "Documentos", True)
        Dim r = Rows("SELECT ZALMETEC_ID, ZALMETEC_NOMBREARCHIVO FROM ZALMETEC_VINCULDET ORDER BY ZALMETEC_ID")
        Assert.Equal({"41 " & Path.Combine(Folder, "Fotos", "foto.jpg"), "42 " & Path.Combine(Folder, "Docs", "foto.jpg")},
                     r.Cast(Of DataRow)().Select(Function(x) x(0).ToString() & " " & Real(x(1))))
        Assert.Equal("Fotos", c.getSubCarpetaFromTipo("Imagenes"))
        Assert.True(IO.File.Exists(Path.Combine(Folder, "Docs", "foto.jpg")))
        Assert.False(IO.File.Exists(foto))
    End Sub

End Class
