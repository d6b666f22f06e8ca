' Registers a product serial number on this installation once the user supplies a matching
' activation code. On load the form shows the installation identifier and product description
' taken from the shared licence object. The OK handler runs its checks in order and stops at the
' first failure: serial format, product prefix, duplicate serial, then activation. Only when every
' check passes is the product saved for the client and the form disposed.
Imports System.Windows.Forms

Public Class FormLicRegProducto

    Dim apendm As Zalmetec.clsDataManager
    Dim lic As clsLicencia

    Public Sub New(ByRef papendm As Zalmetec.clsDataManager, ByRef plic As clsLicencia)
        apendm = papendm
        lic = plic
        InitializeComponent()
    End Sub

    Private Sub BTCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles BTCANCEL.Click
        Me.Close()
    End Sub

    Private Sub FormLicRegProducto_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TBINST.Text = lic.CalculaInstalacion
        TBDESC.Text = lic.descprod
    End Sub

    Private Sub BTOK_Click(sender As System.Object, e As System.EventArgs) Handles BTOK.Click
        Dim activac As String

        ' The length test runs first, so the five-character Substring below cannot go out of
        ' range.
        If TBNUMSERIE.Text.Trim.Length < 23 OrElse IsNumeric(TBNUMSERIE.Text.Trim) = False Then
            MessageBox.Show("Número de serie incorrecto.", "Aviso", MessageBoxButtons.OK)
            Exit Sub
        End If
        If TBNUMSERIE.Text.Trim.Substring(0, 5) <> lic.idproducto Then
            MessageBox.Show("Número de serie incorrecto. (Producto Erroneo)", "Aviso", MessageBoxButtons.OK)
            Exit Sub
        End If
        If lic.ExisteNumerodeSerie(TBNUMSERIE.Text.Trim) = True Then
            MessageBox.Show("Número de serie ya registrado.", "Aviso", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' The expected code is derived from the serial, the displayed installation identifier and
        ' today's date, so a code computed on a different day will not match.
        activac = lic.CalculaIdActivacion(TBNUMSERIE.Text.Trim, TBINST.Text.Trim, Today)
        If TBACTI.Text.Trim <> activac Then
            MessageBox.Show("Activación incorrecta.", "Aviso", MessageBoxButtons.OK)
            Exit Sub
        End If
        lic.GrabaProductoCliente(TBNUMSERIE.Text.Trim, lic.descprod, TBINST.Text.Trim, TBACTI.Text.Trim)
        MessageBox.Show("Activación correcta.", "Aviso", MessageBoxButtons.OK)
        Me.Dispose()
    End Sub
End Class
