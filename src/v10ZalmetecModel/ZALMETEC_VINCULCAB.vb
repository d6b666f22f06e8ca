' Defines a header entity for the Entity Framework object context, keyed by ZALMETEC_MANTENIMIENTO
' and holding two optional text columns. Every setter reports its change to the context's change
' tracking. Only the key setter skips assignments that leave the value unchanged.
Imports System.Data.Entity.Core.Objects.DataClasses
Imports System.Runtime.Serialization

Namespace v10ZalmetecModel
    ''' <summary>
    ''' Header row keyed by ZALMETEC_MANTENIMIENTO alone. It does not implement IModelBase, so
    ''' cBaseService cannot be built over it.
    ''' </summary>
    <EdmEntityType(NamespaceName:="WeltaRex.v10ZalmetecModel", Name:="ZALMETEC_VINCULCAB")> _
    <DataContract(IsReference:=True)> _
    <Serializable()> _
    Public Class ZALMETEC_VINCULCAB
        Inherits EntityObject
#Region "Primitive Properties"
        ''' <summary>
        ''' Optional: SetValidValue with True accepts Nothing.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True)> _
        <DataMember()> _
        Public Property ZALMETEC_CAMPOCLAVEMANT() As String
            Get
                Return _ZALMETEC_CAMPOCLAVEMANT
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_CAMPOCLAVEMANT")
                _ZALMETEC_CAMPOCLAVEMANT = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOCLAVEMANT")
                ReportPropertyChanged("ZALMETEC_CAMPOCLAVEMANT")
            End Set
        End Property
        Private _ZALMETEC_CAMPOCLAVEMANT As String

        <EdmScalarProperty(EntityKeyProperty:=True, IsNullable:=False)> _
        <DataMember()> _
        Public Property ZALMETEC_MANTENIMIENTO() As String
            Get
                Return _ZALMETEC_MANTENIMIENTO
            End Get
            Set(ByVal value As String)
                ' The comparison is ordinal and case-sensitive, and an equal value reports
                ' nothing. The key of an entity the context tracks cannot be changed.
                If Not String.Equals(_ZALMETEC_MANTENIMIENTO, value) Then
                    ReportPropertyChanging("ZALMETEC_MANTENIMIENTO")
                    _ZALMETEC_MANTENIMIENTO = StructuralObject.SetValidValue(value, False, "ZALMETEC_MANTENIMIENTO")
                    ReportPropertyChanged("ZALMETEC_MANTENIMIENTO")
                End If
            End Set
        End Property
        Private _ZALMETEC_MANTENIMIENTO As String

        ''' <summary>
        ''' Stored as given, with no length or format check in this class.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True)> _
        <DataMember()> _
        Public Property ZALMETEC_RUTA() As String
            Get
                Return _ZALMETEC_RUTA
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_RUTA")
                _ZALMETEC_RUTA = StructuralObject.SetValidValue(value, True, "ZALMETEC_RUTA")
                ReportPropertyChanged("ZALMETEC_RUTA")
            End Set
        End Property
        Private _ZALMETEC_RUTA As String

#End Region
#Region "Factory Method"

        ''' <summary>
        ''' Create a new ZALMETEC_VINCULCAB object.
        ''' </summary>
        ''' <param name="zalmeTec_MANTENIMIENTO">Initial value of the ZALMETEC_MANTENIMIENTO property.</param>
        Public Shared Function CreateZALMETEC_VINCULCAB(zalmeTec_MANTENIMIENTO As String) As ZALMETEC_VINCULCAB
            ' Only the key is set, so both optional columns start as Nothing. A Nothing argument
            ' matches the unset field and skips the setter body, so no ConstraintException is
            ' raised and the key stays Nothing.
            Dim zalmeTec_VINCULCAB As New ZALMETEC_VINCULCAB()
            zalmeTec_VINCULCAB.ZALMETEC_MANTENIMIENTO = zalmeTec_MANTENIMIENTO
            Return zalmeTec_VINCULCAB
        End Function

#End Region

    End Class

End Namespace
