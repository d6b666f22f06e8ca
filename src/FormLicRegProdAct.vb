''' <summary>
''' Re-activates a licensed product: loading fills the installation and description from the licence
''' object plus the given serial number, and OK accepts the typed key only when it matches one
''' computed from the trimmed serial, installation and today's date, then records the reactivation.
''' </summary>
Public Class FormLicRegProdAct
    Dim apendm As Zalmetec.clsDataManager
    Dim lic As clsLicencia
    Dim ns As String

    Public Sub New(ByRef papendm As Zalmetec.clsDataManager, ByRef plic As clsLicencia, ByVal pns As String)
        Me.apendm = papendm
        Me.lic = plic
        Me.ns = pns
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub BTCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles BTCANCEL.Click
        Me.Close()
    End Sub

    Private Sub FormLicRegProducto_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.TBINST.Text = Me.lic.CalculaInstalacion
        Me.TBDESC.Text = Me.lic.descprod
        Me.TBNUMSERIE.Text = Me.ns
    End Sub

    Private Sub BTOK_Click(sender As System.Object, e As System.EventArgs) Handles BTOK.Click
        ' Verificamos la clave de activación
        Dim clactivacion As String
        clactivacion = lic.CalculaIdActivacion(Me.TBNUMSERIE.Text.Trim, Me.TBINST.Text.Trim, Today)
        If Me.TBACTI.Text.Trim <> clactivacion Then
            MessageBox.Show("Re-Activación incorrecta.", "Aviso", MessageBoxButtons.OK)
        Else
            lic.ReactivaProductoCliente(Me.TBNUMSERIE.Text.Trim, Me.TBACTI.Text.Trim)
            MessageBox.Show("Re-Activación correcta.", "Aviso", MessageBoxButtons.OK)
            ' The dialog closes only after success; a mismatch keeps it open so the key can be
            ' retried.
            Me.Dispose()
        End If
    End Sub
End Class
