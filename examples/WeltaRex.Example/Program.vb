' The host's part, as an ERP add-on does it: reads its connection settings, builds the data manager
' and the connection strings the library's constructors take, sets the current user, and opens the
' form or control named by the first argument. What a form returns is printed when it closes.
Imports System.Configuration
Imports System.IO
Imports WeltaRex
Imports Zalmetec

Public Module Program

    Private sqlConn As String
    Private efConn As String
    Private usuario As String

    <STAThread>
    Public Function Main(ByVal args As String()) As Integer
        Dim s = ConfigurationManager.AppSettings
        Dim port As String = If(Environment.GetEnvironmentVariable("WELTAREX_SQL_PORT"), s("Port"))
        Dim server As String = s("Server") & "," & port
        sqlConn = "Data Source=" & server & ";Initial Catalog=" & s("Database") & ";User ID=" & s("User") & ";Password=" & s("Password") & ";"
        efConn = "metadata=res://*/Model.ZalmetecToolsV6.csdl|res://*/Model.ZalmetecToolsV6.ssdl|res://*/Model.ZalmetecToolsV6.msl;" &
                 "provider=System.Data.SqlClient;provider connection string=""" & sqlConn & "MultipleActiveResultSets=True"""
        usuario = s("Usuario")
        ' The host's culture: the library's date texts are day-first.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(s("Cultura"))
        Threading.Thread.CurrentThread.CurrentUICulture = Threading.Thread.CurrentThread.CurrentCulture
        Globalvar.codUsuario = usuario

        If args.Length = 0 Then
            Console.WriteLine("usage: WeltaRex.Example <job> [arguments]   (README.md lists the jobs)")
            Return 1
        End If
        If args(0).ToLowerInvariant() = "setup" Then
            Setup(s("Database"), s("Server") & "," & port, s("User"), s("Password"))
            Return 0
        End If
        Application.EnableVisualStyles()
        Dim a As String() = args.Skip(1).ToArray()
        Select Case args(0).ToLowerInvariant()
            Case "error"
                Dim ex As Exception
                Try
                    Throw New InvalidOperationException(If(a.Length > 0, a(0), "Sample error"))
                Catch e As Exception
                    ex = e
                End Try
                Dim f As New FormErrorEstandar(sqlConn, ex, If(a.Length > 1, a(1), ""))
                f.ShowDialog()
            Case "errormail"
                ' The error mail without a window, through Chilkat; its licence check refuses here.
                Dim r As String = New clsTools().EnviaErrorToZalmetec(If(a.Length > 0, a(0), "Sample error"), "Demo S.L.", "127.0.0.1", False, "", "", "errores@demo.test", "soporte@demo.test")
                Console.WriteLine("EnviaErrorToZalmetec: " & If(r = "", "sent", r))
            Case "grid", "griddev"
                ' A form hosting the configurable grid (Xceed, or its DevExpress port): Initialize, then doSearch
                ' with the header fields. The Xceed one also lets rows be dragged out, checks option SERVIR and opens the column editor.
                Dim code = If(a.Length > 0, a(0), "PEDIDOS")
                Dim dm As New clsDataManager(sqlConn, clsDataManager.providerType.SqlClient)
                Dim f As New Form With {.Text = args(0) & " " & code, .Width = 900, .Height = 500}
                Dim totals As Func(Of List(Of DataLib.LVALUES))
                If args(0).ToLowerInvariant() = "grid" Then
                    Dim g As New Zalmetec_GridConfigurable With {.Dock = DockStyle.Fill}
                    f.Controls.Add(g)
                    g.Initialize(code, dm, efConn)
                    g.setDragDrop(True, New List(Of String) From {"IDPED", "CLIENTE"})
                    g.doSearch(If(a.Length > 1, a(1), "SELECT " & g.getHeaderFieldsSTR() & " FROM PEDCAB"), "")
                    Dim check As New Button With {.Text = "CanExecProc SERVIR", .AutoSize = True}
                    AddHandler check.Click, Sub()
                                                Try
                                                    g.CanExecProc("SERVIR")
                                                    MessageBox.Show("SERVIR: OK")
                                                Catch ex As Exception
                                                    MessageBox.Show("SERVIR: " & ex.Message)
                                                End Try
                                            End Sub
                    Dim config As New Button With {.Text = "ShowConfig", .AutoSize = True}
                    AddHandler config.Click, Sub() g.ShowConfig()
                    Dim drop As New Label With {.Text = "Drop a row here", .AutoSize = True, .AllowDrop = True, .Padding = New Padding(6)}
                    AddHandler drop.DragEnter, Sub(o, e) e.Effect = DragDropEffects.Move
                    AddHandler drop.DragDrop, Sub(o, e)
                                                  Dim d = CType(e.Data.GetData("Dictionary(Of String, String)"), Dictionary(Of String, String))
                                                  drop.Text = String.Join(", ", d.Select(Function(p) p.Key & "=" & p.Value))
                                                  Console.WriteLine("dropped: " & drop.Text)
                                              End Sub
                    Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34}
                    bar.Controls.AddRange({check, config, drop})
                    f.Controls.Add(bar)
                    totals = Function() g.LiTotals
                Else
                    Dim g As New Zalmetec_GridConfigurableDEVEXPRESS With {.Dock = DockStyle.Fill}
                    f.Controls.Add(g)
                    g.Initialize(code, dm, efConn)
                    g.doSearch(If(a.Length > 1, a(1), "SELECT " & g.getHeaderFieldsSTR() & " FROM PEDCAB"), "")
                    totals = Function() g.LiTotals
                End If
                f.ShowDialog()
                For Each t In totals()
                    Console.WriteLine("total " & t.CODE & " = " & t.VALUE)
                Next
            Case "mantenimiento"
                ' The maintenance screen a host builds by subclassing FormZalmetecSelecciona (below).
                Dim f As New MantenimientoForm(If(a.Length > 0, a(0), "CLIENTES"), New clsDataManager(sqlConn, clsDataManager.providerType.SqlClient), usuario)
                f.ShowDialog()
            Case "seleccion", "seleccionde"
                ' Lookup lists: seleccion <screen> [par] (FormSeleccion), seleccionde <screen> [multi] (FormSeleccionDE).
                Dim lookupDm As New clsDataManager(sqlConn, clsDataManager.providerType.SqlClient)
                Dim screen As String = If(a.Length > 0, a(0), "CLIENTES")
                Dim f As Form
                If args(0).ToLowerInvariant() = "seleccion" Then
                    f = New FormSeleccion(lookupDm, screen, If(a.Length > 1, a(1), Nothing), usuario)
                Else
                    f = New FormSeleccionDE(lookupDm, screen, Nothing, usuario, a.Length > 1 AndAlso a(1).ToLowerInvariant() = "multi")
                End If
                f.ShowDialog()
                Dim chosen As Object = CObj(f).ObjRetorno
                For Each v In If(TryCast(chosen, List(Of String)), New List(Of String) From {CStr(chosen)})
                    Console.WriteLine("ObjRetorno: " & v)
                Next
            Case "report"
                ' A stored report; the entity whose properties the report's parameter rows name (CODCLI, ANYO); "print" prints at once.
                Dim cliente = New With {.CODCLI = "C001", .ANYO = 2024}
                Dim f As New FormZalmetecViewReport(sqlConn, If(a.Length > 0, CInt(a(0)), 1), cliente, a.Length > 1 AndAlso a(1) = "print")
                f.ShowDialog()
                Console.WriteLine("closed: " & f.Text)
            Case "excel"
                ' A query's rows to an .xls file.
                Dim file As String = If(a.Length > 0, a(0), Path.Combine(Path.GetTempPath(), "clientes.xls"))
                Dim dm = NewDataManager()
                dm.DatasetToExcel(dm.ExecuteQueryDS("SELECT CODCLI, NOMCLI, POBLACION, FECHAALTA FROM CLIENTES ORDER BY CODCLI"), file, False)
                dm.CloseConnection()
                Console.WriteLine("written: " & file)
            Case "vinculos"
                ' The linked-documents control on a host form, set to a customer (C001 by default).
                Dim f As New Form With {.Text = "Vinculos", .ClientSize = New Drawing.Size(720, 485)}
                Dim c As New grZalmetecGestionVinculos With {.Dock = DockStyle.Fill}
                f.Controls.Add(c)
                c.setdc("CLIENTES", If(a.Length > 0, a(0), "C001"), efConn, usuario)
                f.ShowDialog()
                Console.WriteLine("folder: " & c.raiz)
            Case "vinculosv1"
                ' The documents linked to a customer (first argument, C001 by default).
                Dim f As New FormZalmetecGestionVinculosV1DEV("CLIENTES", If(a.Length > 0, a(0), "C001"), sqlConn, "", usuario)
                f.ShowDialog()
            Case "vinculosv3"
                ' The same with the host's VINCULOS rows and the portal flag.
                Dim f As New FormZalmetecGestionVinculosV3DEV("CLIENTES", If(a.Length > 0, a(0), "C001"), sqlConn, usuario)
                f.ShowDialog()
            Case "licencias", "conexiones"
                ' The host builds clsLicencia first. Under Mono its constructor creates the ZALMETEC_LIC database
                ' through dm, then stops at WindowsIdentity.User, so the form is given Nothing: its grids show their
                ' columns and no rows. What the forms' own code lets through (a dialog's Load meets the missing
                ' licence object) is reported here, as a host does; without a handler Mono closes every form.
                Dim dm = NewDataManager()
                Dim lic As clsLicencia = Nothing
                Try
                    lic = New clsLicencia(dm, "12345", "Producto de ejemplo", sqlConn)
                Catch ex As Exception
                    Console.WriteLine("clsLicencia: " & ex.GetType().Name & ": " & ex.Message)
                End Try
                AddHandler Application.ThreadException,
                    Sub(o, e)
                        Console.WriteLine("error: " & e.Exception.GetType().Name & ": " & e.Exception.Message)
                        MessageBox.Show(e.Exception.Message, "Error")
                    End Sub
                Dim f As Form
                If args(0).ToLowerInvariant() = "licencias" Then f = New FormLicRegistra(dm, lic) Else f = New FormLicConexiones(dm, lic)
                f.ShowDialog()
                Console.WriteLine("closed")
            ' Date-range controls, small dialogs, settings editor
            Case "fechas"
                Dim de As New Zalmetec_FechaDE(), lite As New Zalmetec_FechaDE_Lite(), ldx As New Zalmetec_Fecha_Lite_DevExpress()
                Dim f As New Form With {.Text = "Fechas", .AutoSize = True}
                Dim panel As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True}
                Dim ok As New Button With {.Text = "Aceptar", .DialogResult = DialogResult.OK}
                panel.Controls.AddRange({de, lite, ldx, ok})
                f.AcceptButton = ok
                f.CancelButton = ok
                f.Controls.Add(panel)
                f.ShowDialog()
                For Each c As Object In {de, lite, ldx}
                    Console.WriteLine(c.GetType().Name & ": " & CDate(c.FechaInicial).ToShortDateString() & " - " & CDate(c.FechaFinal).ToShortDateString())
                Next
            Case "fecha"
                Dim f As New FormEditFecha With {.Fecha = Today}
                f.ShowDialog()
                Console.WriteLine("Fecha: " & If(f.Fecha.HasValue, f.Fecha.Value.ToShortDateString(), "Nothing"))
            Case "fechaobs"
                Dim f As New FormEditFechaObservaciones With {.Fecha = Today, .Observaciones = If(a.Length > 0, a(0), "")}
                f.ShowDialog()
                Console.WriteLine("Fecha: " & If(f.Fecha.HasValue, f.Fecha.Value.ToShortDateString(), "Nothing") & ", Observaciones: " & If(f.Observaciones, "Nothing"))
            Case "memo"
                Dim f As New FormEditMemo(If(a.Length > 0, a(0), "Texto de ejemplo"))
                f.ShowDialog()
                Console.WriteLine("objRetorno: " & If(f.objRetorno, "Nothing"))
            Case "config"
                Dim logged As Boolean = False
                Dim f As New FormZalmetecConfigurador(NewDataManager(), logged)
                f.ShowDialog()
                Console.WriteLine("logged in: " & logged)
            Case Else
                Console.WriteLine("unknown job: " & args(0))
                Return 1
        End Select
        Return 0
    End Function

    Private Function NewDataManager() As clsDataManager
        Dim dm As New clsDataManager(sqlConn, clsDataManager.providerType.SqlClient)
        dm.OpenConnection()
        Return dm
    End Function

    ''' <summary>Creates the company database when missing, then loads the library's schema and the sample data.</summary>
    Private Sub Setup(ByVal db As String, ByVal server As String, ByVal user As String, ByVal pwd As String)
        Dim master As New clsDataManager("Data Source=" & server & ";Initial Catalog=master;User ID=" & user & ";Password=" & pwd & ";", clsDataManager.providerType.SqlClient)
        master.OpenConnection()
        Dim cmd = master.GetCommand("SELECT COUNT(*) FROM master.dbo.sysdatabases WHERE name = @name")
        Dim p = cmd.CreateParameter()
        p.ParameterName = "@name"
        p.Value = db
        cmd.Parameters.Add(p)
        Dim exists As Boolean = CInt(cmd.ExecuteScalar()) > 0
        If Not exists Then master.ExecuteQuery("CREATE DATABASE " & db)
        master.CloseConnection()
        If exists Then
            Console.WriteLine("database " & db & " is there already")
            Return
        End If
        Dim dm = NewDataManager()
        For Each f In {"WeltaRex.sql", "sample-data.sql"}
            dm.ExecuteQuery(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f)))
        Next
        dm.CloseConnection()
        Console.WriteLine("database " & db & " ready")
    End Sub

End Module

''' <summary>A host's maintenance screen: the form's new, edit, delete and double-click actions print what they get.</summary>
Public Class MantenimientoForm
    Inherits FormZalmetecSelecciona

    Public Sub New(ByVal screen As String, ByVal dm As clsDataManager, ByVal usuario As String)
        MyBase.New(screen, dm, False, modos.Mantenimiento, usuario)
    End Sub

    Public Overrides Sub DoNuevo()
        Console.WriteLine("DoNuevo")
    End Sub

    Public Overrides Sub DoEditar(ByVal sender As Object)
        Console.WriteLine("DoEditar: " & CStr(sender))
    End Sub

    Public Overrides Sub DoBorra(ByVal sender As Object)
        Console.WriteLine("DoBorra: " & CStr(sender))
    End Sub

    Public Overrides Sub DobleClick(ByVal sender As Object)
        Console.WriteLine("DobleClick: " & CStr(sender))
    End Sub
End Class
