''' <summary>
''' Manages product licences kept in a separate licence database on the same SQL Server as the
''' caller's connection. It creates that database and its three tables when they are missing,
''' records activated products and which users each product is assigned to, and tracks live sessions
''' keyed by the Windows SID of the running account. The constructor builds three data managers and
''' stores the server and instance names, which CalculaInstalacion hashes into an installation id.
''' Activations are checked by recomputing the code from the stored serial number, installation id
''' and activation date. Apart from CompruebaBBDD, each method that runs SQL opens its data manager,
''' rethrows any error and closes the connection in Finally.
''' </summary>
Public Class clsLicencia

  ''' <summary>
  ''' The caller's data manager, passed ByRef. It is used to parse the server name and to run
  ''' CompruebaBBDD against the server, including the master database.
  ''' </summary>
  Private apendm As Zalmetec.clsDataManager
  ''' <summary>
  ''' Points at the licence database on the caller's server. Every licence, assignment and session
  ''' query goes through it.
  ''' </summary>
  Private apendm_lic As Zalmetec.clsDataManager
  ''' <summary>
  ''' Points at the server and catalog taken from the pConsis string. Only GetUsuariosA3erp reads
  ''' from it.
  ''' </summary>
  Private apendm_sis As Zalmetec.clsDataManager

  ''' <summary>
  ''' These hold the host part and the named-instance part of the caller's Data Source.
  ''' CalculaInstalacion reads them, so they fix the installation id for this server.
  ''' </summary>
  Dim server As String
  Dim instancia As String

  ''' <summary>
  ''' Used as a prefix of the serial number. The LIKE 'idproducto%' queries match any serial that
  ''' starts with it.
  ''' </summary>
  Public idproducto As String   'Id de la Aplicacion
  Public descprod As String     'Descripcion del producto
  Public id_sid As String       'Hay que grabarlo tal cual, no se si cortarlo porque es muy largo.(32 digitos)
  ''' <summary>
  ''' Each of the two connection strings must contain "data source", "initial catalog" and "user id"
  ''' entries, matched case-insensitively. If one is missing, FindAll returns an empty array and (0)
  ''' throws.
  ''' </summary>
  Public Sub New(ByRef papcsl As Zalmetec.clsDataManager, pidprod As String, pdescprod As String, ByVal pConsis As String)
    apendm = papcsl


    Dim valores() = apendm.pConnectionString.Split(";")
    Dim catalog = Array.FindAll(valores, Function(s) s.ToLower.StartsWith("initial catalog"))(0)
    Dim ds = Array.FindAll(valores, Function(s) s.ToLower.StartsWith("data source"))(0)
    Dim us = Array.FindAll(valores, Function(s) s.ToLower.StartsWith("user id"))(0)
    ' Keeps only the caller's Data Source and swaps in the licence catalog and a fixed login. The
    ' licence database therefore always lives on the caller's server.
    Dim dsLic = ds & ";Initial Catalog=ZALMETEC_LIC;" & ";Persist Security Info=True;User ID=daltavex;Password=<password>;"


    Dim pconX As String = dsLic & "Provider=SQLOLEDB.1"
    ' Runs before apendm_lic is created so that the licence database and its tables exist before
    ' any query through the new manager.
    CompruebaBBDD()
    apendm_lic = New Zalmetec.clsDataManager(pconX, Zalmetec.clsDataManager.providerType.OleDb)

    Dim valores_2() = pConsis.Split(";")
    Dim catalog_2 = Array.FindAll(valores_2, Function(s) s.ToLower.StartsWith("initial catalog"))(0)
    Dim ds_2 = Array.FindAll(valores_2, Function(s) s.ToLower.StartsWith("data source"))(0)
    Dim us_2 = Array.FindAll(valores_2, Function(s) s.ToLower.StartsWith("user id"))(0)
    ' The second manager keeps both the server and the catalog of pConsis but replaces its login
    ' with the fixed one.
    Dim dssis = ds_2 & ";" & catalog_2 & ";" & ";Persist Security Info=True;User ID=daltavex;Password=<password>;"

    Dim pconXsis As String = dssis & "Provider=SQLOLEDB.1"
    apendm_sis = New Zalmetec.clsDataManager(pconXsis, Zalmetec.clsDataManager.providerType.OleDb)

    ' For example, "Data Source=HOST\INST" gives server "HOST" and instancia "INST". A Data Source
    ' with no backslash gets the fixed default instance name.
    Dim dsx = ds.Replace("Data Source=", "").Trim
    Dim cad = dsx.Split("\")
    Me.server = cad(0)
    If cad.Length > 1 Then
      Me.instancia = cad(1)
    Else
      Me.instancia = "ZALMETEC"
    End If
    Me.idproducto = pidprod
    Me.descprod = pdescprod
    ' Stores the same value that sid() returns for the session methods.
    Me.id_sid = sid().ToString
  End Sub

  ''' <summary>
  ''' Doubles single quotes so a value stays inside its SQL string literal. Nothing is returned
  ''' unchanged.
  ''' </summary>
  Private Function EscapaSql(ByVal valor As String) As String
    If valor Is Nothing Then Return valor
    Return valor.Replace("'", "''")
  End Function

  ''' <summary>
  ''' Returns True when at least one product row has a serial that starts with idproducto.
  ''' </summary>
  Function TestProductoRegistrado() As Boolean
    apendm_lic.OpenConnection()
    Dim ds As DataSet
    Try
      ds = apendm_lic.ExecuteQueryDS("select ZALMETEC_NUMSERIE,ZALMETEC_DESCPRODUCTO,ZALMETEC_FECHAACTIVACION,ZALMETEC_IDINSTALACION,ZALMETEC_CODACTIVACION from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE " _
                                   & "where zalmetec_numserie like '" & EscapaSql(Me.idproducto) & "%'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try

    If ds.Tables(0).Rows.Count = 0 Then
      Return False
    Else
      Return True

    End If


  End Function
  ''' <summary>
  ''' Needs at least one row whose serial matches the prefix, because Rows(0) throws on an empty
  ''' result, so TestProductoRegistrado should succeed first. The check fails if the stored
  ''' installation id differs from the one computed for the current server and instance, or if the
  ''' stored activation code differs from the one recomputed from the serial, installation id and
  ''' activation date.
  ''' </summary>
  Function TestProductoActivado() As Boolean
    apendm_lic.OpenConnection()
    Dim ds As DataSet
    Try
      ds = apendm_lic.ExecuteQueryDS("select ZALMETEC_NUMSERIE,ZALMETEC_DESCPRODUCTO,ZALMETEC_FECHAACTIVACION,ZALMETEC_IDINSTALACION,ZALMETEC_CODACTIVACION from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE " _
                                   & "where zalmetec_numserie like '" & EscapaSql(Me.idproducto) & "%'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
    Dim ns As String = ds.Tables(0).Rows(0)("ZALMETEC_NUMSERIE")
    Dim si As String = ds.Tables(0).Rows(0)("ZALMETEC_IDINSTALACION")
    Dim se As String = ds.Tables(0).Rows(0)("ZALMETEC_CODACTIVACION")
    Dim fa As Date = ds.Tables(0).Rows(0)("ZALMETEC_FECHAACTIVACION")
    Dim sinst As String = CalculaInstalacion()
    If si = sinst Then
      Dim seb As String = CalculaIdActivacion(ns, si, fa)
      If seb <> se Then
        Return False
      Else
        Return True
      End If
    Else
      Return False
    End If


  End Function
  ''' <summary>
  ''' Returns 0 once the computed expiry date is today or earlier. Otherwise it returns the
  ''' remaining day count when that is between 1 and 10, and 12 when more than ten days remain. Like
  ''' TestProductoActivado, it reads only the first matching row and needs one to exist.
  ''' </summary>
  Function TestProductoCaducado() As Integer
    apendm_lic.OpenConnection()
    Dim ds As DataSet
    Try
      ds = apendm_lic.ExecuteQueryDS("select ZALMETEC_NUMSERIE,ZALMETEC_DESCPRODUCTO,ZALMETEC_FECHAACTIVACION,ZALMETEC_IDINSTALACION,ZALMETEC_CODACTIVACION from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE " _
                                   & "where zalmetec_numserie like '" & EscapaSql(Me.idproducto) & "%'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
    Dim ns As String = ds.Tables(0).Rows(0)("ZALMETEC_NUMSERIE")
    Dim si As String = ds.Tables(0).Rows(0)("ZALMETEC_IDINSTALACION")
    Dim se As String = ds.Tables(0).Rows(0)("ZALMETEC_CODACTIVACION")
    Dim fa As Date = ds.Tables(0).Rows(0)("ZALMETEC_FECHAACTIVACION")
    ' The serial must be at least 16 characters long, and characters 14–15 must be numeric. Codes
    ' 99 and 97 select the fixed far-future literal and 98 adds one month. Any other value adds
    ' that many months to the activation date, so "06" expires six months after activation.
    Dim had = ns.Substring(14, 2)
    Dim fcad As Date
    Dim mhad As Integer = CInt(had)
    Select Case mhad
      Case 99
        fcad = "31/12/9999"
      Case 98
        fcad = fa.AddMonths(1)
      Case 97
        fcad = "31/12/9999"
      Case Else
        fcad = fa.AddMonths(mhad)
    End Select


    If fcad > Today Then

      ' Counts calendar-day boundaries. An expiry three days from today gives 3, which is returned
      ' as is.
      Dim dias As Integer = DateDiff(DateInterval.Day, Today, fcad, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
      If dias > 10 Then
        Return 12
      Else
        Return dias
      End If

    Else
      Return 0

    End If

  End Function
  ''' <summary>
  ''' Looks up the description by exact serial number, not by prefix.
  ''' </summary>
  Function GetNomProducto(ByVal nums As String) As String
    Dim noprod As String = ""
    apendm_lic.OpenConnection()
    Try
      noprod = apendm_lic.ExecuteScalarQueryStr("select ZALMETEC_DESCPRODUCTO from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE where ZALMETEC_NUMSERIE = '" & EscapaSql(nums) & "'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
    Return noprod
  End Function
  ''' <summary>
  ''' Deletes session rows for serials starting with idprod whose DATEDIFF from last activity to the
  ''' server's current date is negative. DATEDIFF is negative only when the stored last-activity day
  ''' falls after the server's current day.
  ''' </summary>
  Sub LiberaConexionesCad(ByVal idprod As String)
    apendm_lic.OpenConnection()
    Try
      apendm_lic.ExecuteQuery("delete from dbo.ZALMETEC_CONEXIONES " & _
                                "where  DATEDIFF(DAY,ZALMETEC_FECHAULTACTIVIDAD,GETDATE())<0" _
                              & " and ZALMETEC_NUMSERIE like '" & EscapaSql(idprod) & "%'", False)

    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
  End Sub
  ''' <summary>
  ''' Removes only the session of the current Windows account for this user and for the serial
  ''' resolved from the prefix. Sessions held by other accounts remain.
  ''' </summary>
  Sub LiberaConexion(ByVal idprod As String, ByVal user As String)
    Dim nums = GetNumserieByProd(idprod)
    apendm_lic.OpenConnection()
    Try
      apendm_lic.ExecuteQuery("delete from dbo.ZALMETEC_CONEXIONES " & _
                                "where ZALMETEC_NUMSERIE = '" & EscapaSql(nums) & "' and ZALMETEC_USUARIO='" & EscapaSql(user) _
                              & "' and ZALMETEC_IDCONEXION='" & EscapaSql(sid().ToString.Trim) & "'", False)

    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
  End Sub
  ''' <summary>
  ''' Unlike LiberaConexion, this takes an explicit connection id, so it can remove a session
  ''' belonging to another account.
  ''' </summary>
  Public Sub LiberaConexionbyIdProd(ByVal id As String, ByVal nums As String)
    apendm_lic.OpenConnection()
    Try
      apendm_lic.ExecuteQuery("delete from dbo.ZALMETEC_CONEXIONES " & _
                                "where ZALMETEC_NUMSERIE = '" & EscapaSql(nums) & "' and  ZALMETEC_IDCONEXION='" & EscapaSql(id.Trim) & "'", False)

    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
  End Sub
  ''' <summary>
  ''' The user must first have an assignment row for the serial. If a session row already exists for
  ''' this serial, user and SID, only its timestamp is refreshed. Otherwise characters 16–17 of the
  ''' serial give the licence limit, and every session on the serial counts against it. If opc is
  ''' False, an unassigned user returns without an error and without a session.
  ''' </summary>
  Sub OcupaLicencia(ByVal idprod As String, ByVal user As String, ByVal opc As Boolean)
    Dim nums = GetNumserieByProd(idprod)
    Dim npusu As Integer = GetNumProductoUsuario(user, nums)
    If npusu > 0 Then
      Dim nconex As Integer = GetConexionbyAll(nums, user, sid.ToString).Tables(0).Rows.Count
      If nconex > 0 Then
        ActualizaUltimaAct(nums, user)
      Else
        ' With "03" at positions 16–17, three sessions may exist. A fourth account then gets the
        ' exception instead of a new row.
        Dim nlic As Integer = CInt(nums.Substring(16, 2))
        Dim nconex_ns As Integer = GetConexionesbyNumser(nums).Tables(0).Rows.Count
        If nconex_ns >= nlic Then
          Throw New Exception("Número de licencias superado para " & descprod.Trim)
        Else
          NuevaConexion(nums, user)
        End If

      End If
    Else
      If opc = True Then
        Throw New Exception("Producto no activado para el usuario")
      End If

    End If
  End Sub
  ''' <summary>
  ''' Refreshes the last-activity time of the current account's session. It updates nothing if no
  ''' such row exists.
  ''' </summary>
  Public Sub ActualizaUltimaAct(ByVal nums As String, ByVal user As String)
    apendm_lic.OpenConnection()
    Try
      apendm_lic.ExecuteQuery("update ZALMETEC_CONEXIONES set ZALMETEC_FECHAULTACTIVIDAD=getdate() where ZALMETEC_NUMSERIE = '" & EscapaSql(nums) & "' and ZALMETEC_USUARIO='" & EscapaSql(user) & "' and ZALMETEC_IDCONEXION='" & EscapaSql(sid().ToString.Trim) & "'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
  End Sub
  ''' <summary>
  ''' CONEXIONES has a primary key on connection id plus serial, so a second insert for the same SID
  ''' and serial fails in the database. OcupaLicencia checks for an existing row before it calls
  ''' this.
  ''' </summary>
  Public Sub NuevaConexion(ByVal nums As String, ByVal user As String)
    apendm_lic.OpenConnection()
    Dim id As String = CStr(sid.ToString.Trim)

    Try
      apendm_lic.ExecuteQuery("insert into ZALMETEC_CONEXIONES(ZALMETEC_IDCONEXION,ZALMETEC_FECHAULTACTIVIDAD,ZALMETEC_NUMSERIE,ZALMETEC_USUARIO) " _
                             & " values('" & EscapaSql(id) & "',getdate(),'" & EscapaSql(nums) & "','" & EscapaSql(user) & "')", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
  End Sub

  ''' <summary>
  ''' Returns every session across all products, ordered by user and then serial.
  ''' </summary>
  Function GetAllConexion() As DataSet
    apendm_lic.OpenConnection()
    Dim ds As DataSet

    Try
      ds = apendm_lic.ExecuteQueryDS("select * from ZALMETEC_LIC.dbo.ZALMETEC_CONEXIONES order by ZALMETEC_USUARIO,ZALMETEC_NUMSERIE", False)
    Catch ex As Exception
      Throw ex
    Finally
      apendm_lic.CloseConnection()
    End Try
    Return ds
  End Function
  ''' <summary>
  ''' Because the primary key covers connection id and serial, the result has at most one row.
  ''' </summary>
  Function GetConexionbyAll(ByVal nums As String, ByVal user As String, ByVal id As String) As DataSet
    apendm_lic.OpenConnection()
    Dim ds As DataSet

    Try
      ds = apendm_lic.ExecuteQueryDS("select * from ZALMETEC_LIC.dbo.ZALMETEC_CONEXIONES where ZALMETEC_NUMSERIE = '" & EscapaSql(nums) & "' and ZALMETEC_USUARIO='" & EscapaSql(user) & "' and ZALMETEC_IDCONEXION='" & EscapaSql(id.Trim) & "'", False)
    Catch ex As Exception
      Throw ex
    Finally
      apendm_lic.CloseConnection()
    End Try
    Return ds
  End Function
  ''' <summary>
  ''' The row count is the number of licences in use for the serial. OcupaLicencia compares it with
  ''' the limit encoded in the serial.
  ''' </summary>
  Function GetConexionesbyNumser(ByVal nums As String) As DataSet
    apendm_lic.OpenConnection()
    Dim ds As DataSet

    Try
      ds = apendm_lic.ExecuteQueryDS("select * from ZALMETEC_LIC.dbo.ZALMETEC_CONEXIONES where ZALMETEC_NUMSERIE = '" & EscapaSql(nums) & "'", False)
    Catch ex As Exception
      Throw ex
    Finally
      apendm_lic.CloseConnection()
    End Try
    Return ds
  End Function
  ''' <summary>
  ''' Reads the user list from the database named by pConsis through apendm_sis, not from the
  ''' licence database.
  ''' </summary>
  Function GetUsuariosA3erp() As DataSet
    apendm_sis.OpenConnection()
    Dim ds As DataSet

    Try
      ds = apendm_sis.ExecuteQueryDS("select USUARIO,DESCRIPCION from usuarios order by USUARIO", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_sis.CloseConnection()
    End Try
    Return ds
  End Function
  ''' <summary>
  ''' Lists every registered product ordered by serial. The installation id and the activation code
  ''' are not included.
  ''' </summary>
  Function GetProductosZalmetec() As DataSet
    apendm_lic.OpenConnection()
    Dim ds As DataSet

    Try
      ds = apendm_lic.ExecuteQueryDS("select ZALMETEC_NUMSERIE,ZALMETEC_DESCPRODUCTO,ZALMETEC_FECHAACTIVACION from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE order by ZALMETEC_NUMSERIE", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
    Return ds
  End Function

  ''' <summary>
  ''' The left outer join keeps assignments whose serial has no product row. Their description comes
  ''' back as null.
  ''' </summary>
  Function GetProductoUsuario() As DataSet
    apendm_lic.OpenConnection()
    Dim ds As DataSet

    Try
      'No leemos el producto ya que tiene que venir de una select doble
      ds = apendm_lic.ExecuteQueryDS("select pu.ZALMETEC_NUMSERIE,pc.ZALMETEC_DESCPRODUCTO,ZALMETEC_USUARIO from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOUSUARIO pu " _
                                    & " left outer join ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE PC on pu.ZALMETEC_NUMSERIE=PC.ZalmeTec_NUMSERIE " _
                                    & " order by pu.ZALMETEC_USUARIO,PC.ZALMETEC_NUMSERIE", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
    Return ds
  End Function
  ''' <summary>
  ''' Resolves the full serial from the prefix first, then returns every user assignment for that
  ''' serial.
  ''' </summary>
  Function GetProductoUsuarioByProd(ByVal idprod As String) As DataSet
    apendm_lic.OpenConnection()
    Dim ds As DataSet

    Try
      Dim ns = GetNumserieByProd(idprod)
      'No leemos el producto ya que tiene que venir de una select doble
      ds = apendm_lic.ExecuteQueryDS("select * from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOUSUARIO where ZALMETEC_NUMSERIE = '" & EscapaSql(ns) & "'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
    Return ds
  End Function
  ''' <summary>
  ''' With no ORDER BY, the result is the first serial the server returns among those that start
  ''' with idprod.
  ''' </summary>
  Function GetNumserieByProd(ByVal idprod As String) As String
    Dim ns As String
    apendm_lic.OpenConnection()

    Try

      ns = apendm_lic.ExecuteScalarQueryStr("select zalmetec_numserie from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE" _
                                            & " where ZALMETEC_NUMSERIE like '" & EscapaSql(idprod) & "%'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
    Return ns
  End Function
  ''' <summary>
  ''' Returns the count of assignment rows for this exact serial and user. The primary key on serial
  ''' plus user keeps it at 0 or 1.
  ''' </summary>
  Function GetNumProductoUsuario(ByVal pusu As String, ByVal pns As String) As Integer
    Dim nregs As Integer
    apendm_lic.OpenConnection()

    Try
      nregs = apendm_lic.ExecuteScalarQuery("select count(*) from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOUSUARIO " _
                                          & " where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "' and ZALMETEC_USUARIO='" & EscapaSql(pusu) & "' ", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try

    Return nregs
  End Function
  ''' <summary>
  ''' Inserting a serial and user pair that is already assigned violates the primary key, and the
  ''' error is rethrown.
  ''' </summary>
  Sub GrabaProductoUsuario(ByVal pusu As String, ByVal pns As String)
    apendm_lic.OpenConnection()


    Try
      apendm_lic.ExecuteQuery("insert into ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOUSUARIO(ZALMETEC_NUMSERIE,ZALMETEC_USUARIO) values('" & EscapaSql(pns) & "','" & EscapaSql(pusu) & "')", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try

  End Sub
  ''' <summary>
  ''' The activation date is the server's getdate() at insert time. TestProductoActivado later
  ''' recomputes the code from that stored date, so pcodact must match the expiry derived from it.
  ''' </summary>
  Sub GrabaProductoCliente(ByVal pns As String, ByVal pdesc As String, ByVal pidinst As String, ByVal pcodact As String)
    apendm_lic.OpenConnection()

    Try
      apendm_lic.ExecuteQuery("insert into ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE(ZALMETEC_CODACTIVACION,ZALMETEC_DESCPRODUCTO,ZALMETEC_FECHAACTIVACION," _
                                & "ZALMETEC_IDINSTALACION,ZALMETEC_NUMSERIE)  values('" & EscapaSql(pcodact) & "','" & EscapaSql(pdesc) & "',getdate(),'" & EscapaSql(pidinst) & "','" & EscapaSql(pns) & "')", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try

  End Sub
  ''' <summary>
  ''' Resets the activation date to now and stores a new code. The installation id and the serial
  ''' are kept.
  ''' </summary>
  Sub ReactivaProductoCliente(ByVal pns As String, ByVal pcodact As String)
    apendm_lic.OpenConnection()

    Try
      apendm_lic.ExecuteQuery("update ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE set ZALMETEC_FECHAACTIVACION=getdate()," _
                              & "ZALMETEC_CODACTIVACION='" & EscapaSql(pcodact) & "' where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try

  End Sub
  ''' <summary>
  ''' Moves the user assignments and sessions to the new serial, stamping sessions with the current
  ''' time, then deletes the old product row. No product row is created here for the new serial.
  ''' </summary>
  Sub CambiaNSProductoCliente(ByVal pns As String, ByVal pnuevons As String)
    apendm_lic.OpenConnection()

    Try
      apendm_lic.ExecuteQuery("update ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOUSUARIO " _
                              & "set ZALMETEC_NUMSERIE='" & EscapaSql(pnuevons.Trim) & "' where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "'", False)
      apendm_lic.ExecuteQuery("update ZALMETEC_CONEXIONES " _
                             & "set ZALMETEC_FECHAULTACTIVIDAD=getdate(),ZALMETEC_NUMSERIE='" & EscapaSql(pnuevons.Trim) & "'" _
                              & " where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "'", False)
      apendm_lic.ExecuteQuery("delete from zalmetec_lic.dbo.ZALMETEC_PRODUCTOSCLIENTE where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "'", False)

    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try

  End Sub
  ''' <summary>
  ''' Deletes sessions first, then user assignments, then the product row for the exact serial.
  ''' </summary>
  Sub Desregistra(ByVal pns As String)
    apendm_lic.OpenConnection()

    Try
      apendm_lic.ExecuteQuery("delete from zalmetec_lic.dbo.ZALMETEC_CONEXIONES where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "'", False)
      apendm_lic.ExecuteQuery("delete from zalmetec_lic.dbo.ZALMETEC_PRODUCTOUSUARIO where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "'", False)
      apendm_lic.ExecuteQuery("delete from zalmetec_lic.dbo.ZALMETEC_PRODUCTOSCLIENTE" _
                              & " where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "'", False)

    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try

  End Sub
  ''' <summary>
  ''' Drops the user's sessions along with the assignment, so OcupaLicencia no longer counts them
  ''' against the limit.
  ''' </summary>
  Sub BorraProductoUsuario(ByVal pusu As String, ByVal pns As String)
    apendm_lic.OpenConnection()

    Try
      apendm_lic.ExecuteQuery("delete from zalmetec_lic.dbo.ZALMETEC_CONEXIONES where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "' and ZALMETEC_USUARIO='" & EscapaSql(pusu) & "'", False)
      apendm_lic.ExecuteQuery("delete from zalmetec_lic.dbo.ZALMETEC_PRODUCTOUSUARIO where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "' and ZALMETEC_USUARIO='" & EscapaSql(pusu) & "'", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try
  End Sub
  ''' <summary>
  ''' Uses an exact match, unlike the prefix lookups.
  ''' </summary>
  Function ExisteNumerodeSerie(ByVal pns As String) As Boolean
    Dim nreg As Integer
    apendm_lic.OpenConnection()

    Try
      nreg = apendm_lic.ExecuteScalarQuery("select count(*) from ZALMETEC_LIC.dbo.ZALMETEC_PRODUCTOSCLIENTE " _
                                                & " where ZALMETEC_NUMSERIE='" & EscapaSql(pns) & "' ", False)
    Catch ex As Exception
      Throw ex

    Finally
      apendm_lic.CloseConnection()
    End Try

    If nreg > 0 Then
      Return True
    Else
      Return False
    End If

  End Function
  ''' <summary>
  ''' Checks whether the licence database exists on the caller's server. If not, it creates the
  ''' database and the three tables with their primary keys. Any error is caught and ignored, and
  ''' the caller's connection is always closed.
  ''' </summary>
  Sub CompruebaBBDD()
    Try
      apendm.OpenConnection()
      Dim sql As String
      sql = "select count(name) from master.dbo.sysdatabases where name = 'ZALMETEC_LIC'"
      Dim nreg As Integer = apendm.ExecuteScalarQuery(sql, False)
      If nreg = 0 Then
        ' Changes to master inside the batch because the open connection stays on the caller's
        ' catalog.
        sql = " use master  create database ZALMETEC_LIC"
        apendm.ExecuteQuery(sql, False)

        'OJO:No se puede cambiar de db dentro de la conexión(ya abierta)
        sql = "use zalmetec_lic CREATE TABLE [dbo].[ZALMETEC_PRODUCTOSCLIENTE]([ZALMETEC_CODACTIVACION] [varchar](15) NULL," _
                      & "[ZALMETEC_DESCPRODUCTO] [varchar](50) NULL,[ZALMETEC_FECHAACTIVACION] [datetime] NULL,[ZALMETEC_IDINSTALACION] [varchar](15) NULL," _
                      & "[ZALMETEC_NUMSERIE] [varchar](50) NOT NULL, CONSTRAINT [PK_ZALMETEC_PRODUCTOSCLIENTE] PRIMARY KEY CLUSTERED " _
                      & "(            [ZALMETEC_NUMSERIE] Asc)WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, " _
                      & "ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]) ON [PRIMARY] " _
                      & "CREATE TABLE [dbo].[ZALMETEC_PRODUCTOUSUARIO](" & vbTab & "[ZALMETEC_NUMSERIE] [varchar](50) NOT NULL," & vbTab & "[ZALMETEC_USUARIO] [varchar](15) NOT NULL, " _
                      & "CONSTRAINT [PK_ZALMETEC_PRODUCTOUSUARIO] PRIMARY KEY CLUSTERED (" & vbTab & "[ZALMETEC_NUMSERIE] ASC,      " _
                      & "      [ZALMETEC_USUARIO] Asc)WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, " _
                      & "ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]) ON [PRIMARY]" _
                      & "CREATE TABLE [dbo].[ZALMETEC_CONEXIONES](" & vbTab & "[ZALMETEC_FECHAULTACTIVIDAD] [datetime] NOT NULL," & vbTab & "[ZALMETEC_IDCONEXION] [varchar](100) NOT NULL," _
                      & vbTab & "[ZALMETEC_NUMSERIE] [varchar](50) NOT NULL," & vbTab & "[ZALMETEC_USUARIO] [varchar](15) NOT NULL, " _
                      & "CONSTRAINT [PK_ZALMETEC_CONEXIONES] PRIMARY KEY CLUSTERED (" _
                      & "            [ZALMETEC_IDCONEXION] ASC,            [ZALMETEC_NUMSERIE] ASC)" _
                      & "WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]" _
                      & ") ON [PRIMARY]"
        apendm.ExecuteQuery(sql, False)
      End If

    Catch ex As Exception
      Dim pepe = ex.Message
      'No hacemos nada , la bbddd ya existe.
    Finally
      apendm.CloseConnection()
    End Try
  End Sub

  ''' <summary>
  ''' Builds a 10-digit id from the ASCII sums of the server and instance names. For server "AB"
  ''' (65+66=131, "0131") and instance "C" (67, "0067"), the digit sums are 5 and 13, giving 18.
  ''' Interleaving 0131 with 0067 gives "00103617", and appending the last two digits of "0018"
  ''' gives "0010361718".
  ''' </summary>
  Public Function CalculaInstalacion() As String
    Dim valinstal As String = ""
    Dim ordenSrv As Integer
    Dim ascii_serv As Byte() = System.Text.Encoding.ASCII.GetBytes(server.Trim)
    Dim ordsrv_array As Integer() = ascii_serv.Select(Function(b As Byte) Convert.ToInt32(b)).ToArray
    ordenSrv = 0
    For Each ord In ordsrv_array
      ordenSrv = ordenSrv + ord
    Next
    Dim strordsrv As String = ordenSrv.ToString
    ' PadLeft never truncates. An ASCII sum above 9999 keeps five digits, and only the first four
    ' are used below.
    strordsrv = strordsrv.PadLeft(4, "0")

    Dim ordenInst As Integer
    Dim ascii_inst As Byte() = System.Text.Encoding.ASCII.GetBytes(instancia.Trim)
    Dim ordins_array As Integer() = ascii_inst.Select(Function(b As Byte) Convert.ToInt32(b)).ToArray
    ordenInst = 0
    For Each oi In ordins_array
      ordenInst = ordenInst + oi
    Next
    Dim strordinst As String = ordenInst.ToString
    strordinst = strordinst.PadLeft(4, "0")


    Dim ordenfinal As Integer = 0

    ' The byte arrays built here are not read afterwards. The sums come from the character arrays.
    Dim bytes_srv As Byte() = System.Text.Encoding.ASCII.GetBytes(strordsrv.Trim)
    Dim carac_srv As Char() = strordsrv.ToCharArray
    Dim tot1 As Integer = 0
    For Each car As Char In carac_srv
      tot1 = tot1 + CInt(car.ToString)
    Next
    ordenfinal += tot1
    Dim strtot1 As String = tot1.ToString
    strtot1 = strtot1.PadLeft(4, "0")

    Dim bytes_ins As Byte() = System.Text.Encoding.ASCII.GetBytes(strordinst.Trim)
    Dim carac_ins As Char() = strordinst.ToCharArray
    Dim tot2 As Integer = 0
    For Each car As Char In carac_ins
      tot2 = tot2 + CInt(car.ToString)
    Next
    ordenfinal += tot2
    Dim strtot2 As String = tot2.ToString
    strtot2 = strtot2.PadLeft(4, "0")

    Dim strordenfinal As String = ordenfinal.ToString
    strordenfinal = strordenfinal.PadLeft(4, "0")

    Dim val_srv As Char() = strordsrv.ToCharArray
    Dim val_ins As Char() = strordinst.ToCharArray
    Dim val_t1 As Char() = strtot1.ToCharArray
    Dim val_t2 As Char() = strtot2.ToCharArray
    Dim val_tf As Char() = strordenfinal.ToCharArray

    valinstal = val_srv(0).ToString & val_ins(0).ToString & val_srv(1).ToString & val_ins(1).ToString & val_srv(2).ToString & _
    val_ins(2).ToString & val_srv(3).ToString & val_ins(3).ToString & val_tf(2).ToString & val_tf(3).ToString

    Return valinstal
  End Function
  ''' <summary>
  ''' Every character of both pns and pidinst must be a digit, because CInt on each character throws
  ''' otherwise. The serial also needs at least 18 characters.
  ''' </summary>
  Function CalculaIdActivacion(ByVal pns As String, ByVal pidinst As String, ByVal pfechainst As Date) As String
    Dim idacti As String = ""
    Dim had = pns.Substring(14, 2)
    Dim fcad As Date
    Dim mhad As Integer = CInt(had)
    Select Case mhad
      Case 99
        fcad = "31/12/9999"
      Case 98
        fcad = pfechainst.AddMonths(1)
      Case 97
        fcad = "31/12/9999"
      Case Else
        fcad = pfechainst.AddMonths(mhad)
    End Select
    ' Expiry follows the same month rules as TestProductoCaducado.
    Dim sdia = fcad.Day.ToString.PadLeft(2, "0")
    Dim smes = fcad.Month.ToString.PadLeft(2, "0")
    Dim sano = fcad.Year.ToString.PadLeft(4, "0")

    Dim carac_dia As Char() = sdia.ToCharArray
    Dim carac_mes As Char() = smes.ToCharArray
    Dim carac_ano As Char() = sano.ToCharArray

    Dim carac_ser As Char() = pns.ToCharArray
    Dim tserie As Integer = 0
    For Each car As Char In carac_ser
      tserie += CInt(car.ToString)
    Next

    Dim carac_inst As Char() = pidinst.ToCharArray
    Dim tinst As Integer = 0
    For Each car As Char In carac_inst
      tinst += CInt(car.ToString)

    Next

    Dim txtsinst As String
    ' Sums the digits of the serial and of the installation id. For example, digit sums of 40 and
    ' 47 give "087". A total above 999 keeps four digits, and only the first three are used.
    txtsinst = (tserie + tinst).ToString.PadLeft(3, "0")

    ' Characters 16–17 of the serial, the same digits OcupaLicencia reads as the licence limit.
    Dim had2 As String = CInt(pns.Substring(16, 2)).ToString.PadLeft(2, "0")
    Dim carac_d2 As Char() = had2.ToCharArray
    Dim carac_sinst As Char() = txtsinst.ToCharArray


    ' Produces 11 characters in this order: sum digit 1, the year's fourth and third digits,
    ' licence-field digit 1, the month's second and first digits, licence-field digit 2, the day's
    ' second and first digits, then sum digits 2 and 3.
    idacti = carac_sinst(0).ToString & carac_ano(3).ToString & carac_ano(2).ToString & carac_d2(0).ToString & carac_mes(1).ToString & _
    carac_mes(0).ToString & carac_d2(1).ToString & carac_dia(1).ToString & carac_dia(0).ToString & carac_sinst(1) & carac_sinst(2)

    Return idacti

  End Function
  ''' <summary>
  ''' Returns the SID of the Windows account running the process. Every process under that account
  ''' shares one session key.
  ''' </summary>
  Private Function sid()
    Dim identity = System.Security.Principal.WindowsIdentity.GetCurrent
    Return identity.User.Value
  End Function


End Class
