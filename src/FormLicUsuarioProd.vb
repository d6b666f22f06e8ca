' Links a Windows user to one of the registered products. On load, two combo boxes are bound to
' tables returned by the licence object, one for users and one for products. On OK, the handler
' checks that both are selected and asks the licence object whether the pair already exists. If it
' does not, the link is saved and the form disposed.
Imports System.Windows.Forms

Public Class FormLicUsuarioProd
    Dim apendm As Zalmetec.clsDataManager
    Dim lic As clsLicencia
    Dim nuevo As Boolean
    Dim user As String
    Dim ns As String

    Public Sub New(ByRef papendm As Zalmetec.clsDataManager, ByRef plic As clsLicencia)
        apendm = papendm
        lic = plic
        nuevo = True
        InitializeComponent()
    End Sub

    Private Sub FormLicUsuarioProd_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The user combo displays DESCRIPCION, while SelectedValue carries the USUARIO key passed
        ' to the licence methods.
        ComboUser.DataSource = lic.GetUsuariosA3erp.Tables(0)
        With ComboUser
            .DisplayMember = "DESCRIPCION"
            .ValueMember = "USUARIO"
        End With
        ' Products are keyed by serial number, so SelectedValue here is ZALMETEC_NUMSERIE.
        ComboNS.DataSource = lic.GetProductosZalmetec.Tables(0)
        With ComboNS
            .DisplayMember = "ZALMETEC_DESCPRODUCTO"
            .ValueMember = "ZALMETEC_NUMSERIE"
        End With
    End Sub

    Private Sub BTCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles BTCANCEL.Click
        Me.Dispose()
    End Sub

    Private Sub BTOK_Click(sender As System.Object, e As System.EventArgs) Handles BTOK.Click
        ' SelectedIndex is -1 when the list is empty or nothing is chosen, so these checks stop
        ' SelectedValue.ToString from being called on Nothing.
        If ComboNS.SelectedIndex < 0 Then
            MessageBox.Show("Debe seleccionar un producto.", "Aviso", MessageBoxButtons.OK)
            Exit Sub
        End If
        If ComboUser.SelectedIndex < 0 Then
            MessageBox.Show("Debe seleccionar un usuario.", "Aviso", MessageBoxButtons.OK)
            Exit Sub
        End If
        Try
            ' Any exception from the count lookup is caught and ignored, so execution then falls
            ' through to the save below without the duplicate check.
            If lic.GetNumProductoUsuario(ComboUser.SelectedValue.ToString, ComboNS.SelectedValue.ToString) > 0 Then
                MessageBox.Show("Este usuario ya está registrado para usar este producto.", "Aviso", MessageBoxButtons.OK)
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        lic.GrabaProductoUsuario(ComboUser.SelectedValue.ToString, ComboNS.SelectedValue.ToString)
        Me.Dispose()
    End Sub
End Class
