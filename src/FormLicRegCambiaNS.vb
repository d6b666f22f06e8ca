''' <summary>
''' Swaps a customer's registered serial number for a new one on the same installation. The
''' constructor stores the licence object and current serial, and Load uses them to show the
''' installation id, product description and current serial. OK rejects the new serial unless it is
''' numeric, at least 23 characters long, different from the current one, starts with the product id
''' and is not yet registered. It then checks the typed activation id against one computed from the
''' new serial, installation and today's date. Only if every check passes does it record the new
''' product, change the serial and dispose the form.
''' </summary>
Public Class FormLicRegCambiaNS
    Dim apendm As Zalmetec.clsDataManager
    Dim lic As clsLicencia
    Dim ns As String

    Public Sub New(ByRef papendm As Zalmetec.clsDataManager, ByRef plic As clsLicencia, pns As String)
        apendm = papendm
        lic = plic
        ns = pns
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    Private Sub BTCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles BTCANCEL.Click
        Me.Close()
    End Sub

    Private Sub FormLicRegProducto_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        TBINST.Text = lic.CalculaInstalacion()
        TBDESC.Text = lic.descprod
        TBNUMSERIEACT.Text = ns
    End Sub

    Private Sub BTOK_Click(sender As System.Object, e As System.EventArgs) Handles BTOK.Click
        '   + Comprobaciones.
        '   - Longitud del numero de serie.
        If TBNUMSERIE.Text.Trim.Length < 23 OrElse Not IsNumeric(TBNUMSERIE.Text.Trim) Then
            MessageBox.Show("Número de serie incorrecto.", "Aviso", MessageBoxButtons.OK)
            Return
        End If
        If TBNUMSERIE.Text.Trim = TBNUMSERIEACT.Text.Trim Then
            MessageBox.Show("Los números de serie han de ser distintos.", "Aviso", MessageBoxButtons.OK)
            Return
        End If
        '   - Producto.
        If Not TBNUMSERIE.Text.Trim.Substring(0, 5) = lic.idproducto Then
            MessageBox.Show("Número de serie incorrecto. (Producto Erroneo)", "Aviso", MessageBoxButtons.OK)
            Return
        End If
        '   - Existe.
        If lic.ExisteNumerodeSerie(TBNUMSERIE.Text.Trim) Then
            MessageBox.Show("Número de serie ya registrado.", "Aviso", MessageBoxButtons.OK)
            Return
        End If
        '       id de activacion.
        Dim sactivacion As String = lic.CalculaIdActivacion(TBNUMSERIE.Text.Trim, TBINST.Text.Trim, Today)
        If Not TBACTI.Text.Trim = sactivacion Then
            MessageBox.Show("Cambio se N/S incorrecto.", "Aviso", MessageBoxButtons.OK)
            Return
        End If
        ' The new serial is recorded before the old one is changed over to it.
        lic.GrabaProductoCliente(TBNUMSERIE.Text.Trim, lic.descprod, TBINST.Text.Trim, TBACTI.Text.Trim) ' Registra el nuevo producto.
        lic.CambiaNSProductoCliente(TBNUMSERIEACT.Text.Trim, TBNUMSERIE.Text.Trim)
        MessageBox.Show("Cambio se N/S correcto.", "Aviso", MessageBoxButtons.OK)
        Me.Dispose()
    End Sub

End Class
