' Defines a document type entity for the Entity Framework object context, keyed by
' ZALMETEC_MANTENIMIENTO together with ZALMETEC_TIPOARCHIVO. Setters report changes to change
' tracking, and both key setters skip values equal to the current one. The required
' ZALMETEC_SUBRUTA and both key parts reject Nothing whenever a new value is stored.
Imports System.Data.Entity.Core.Objects.DataClasses
Imports System.Runtime.Serialization

Namespace v10ZalmetecModel
    ''' <summary>
    ''' Document type per maintenance record. The key is the pair ZALMETEC_MANTENIMIENTO and
    ''' ZALMETEC_TIPOARCHIVO, so each file type appears once per maintenance record. The class does
    ''' not implement IModelBase.
    ''' </summary>
    <EdmEntityType(NamespaceName:="WeltaRex.v10ZalmetecModel", Name:="ZALMETEC_VINCULTIP")> _
    <DataContract(IsReference:=True)> _
    <Serializable()> _
    Public Class ZALMETEC_VINCULTIP
        Inherits EntityObject
#Region "Primitive Properties"
        ''' <summary>
        ''' This is the first key part; together with ZALMETEC_TIPOARCHIVO it forms the entity key,
        ''' so a tracked entity can change neither of them.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=True, IsNullable:=False)> _
        <DataMemberAttribute()> _
        Public Property ZALMETEC_MANTENIMIENTO() As String
            Get
                Return _ZALMETEC_MANTENIMIENTO
            End Get
            Set(ByVal value As String)
                ' The comparison is ordinal and case-sensitive, so "x" to "X" counts as a change
                ' here.
                If Not String.Equals(_ZALMETEC_MANTENIMIENTO, value) Then
                    ReportPropertyChanging("ZALMETEC_MANTENIMIENTO")
                    _ZALMETEC_MANTENIMIENTO = StructuralObject.SetValidValue(value, False, "ZALMETEC_MANTENIMIENTO")
                    ReportPropertyChanged("ZALMETEC_MANTENIMIENTO")
                End If
            End Set
        End Property
        Private _ZALMETEC_MANTENIMIENTO As String

        ''' <summary>
        ''' Required: Nothing throws a ConstraintException, and assigning the same value again is
        ''' still reported as a change.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=False)> _
        <DataMemberAttribute()> _
        Public Property ZALMETEC_SUBRUTA() As String
            Get
                Return _ZALMETEC_SUBRUTA
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_SUBRUTA")
                _ZALMETEC_SUBRUTA = StructuralObject.SetValidValue(value, False, "ZALMETEC_SUBRUTA")
                ReportPropertyChanged("ZALMETEC_SUBRUTA")
            End Set
        End Property
        Private _ZALMETEC_SUBRUTA As String

        <EdmScalarProperty(EntityKeyProperty:=True, IsNullable:=False)> _
        <DataMemberAttribute()> _
        Public Property ZALMETEC_TIPOARCHIVO() As String
            Get
                Return _ZALMETEC_TIPOARCHIVO
            End Get
            Set(ByVal value As String)
                ' This uses the same equality guard as the first key part, so a Nothing on a new
                ' object stays Nothing without any exception.
                If Not String.Equals(_ZALMETEC_TIPOARCHIVO, value) Then
                    ReportPropertyChanging("ZALMETEC_TIPOARCHIVO")
                    _ZALMETEC_TIPOARCHIVO = StructuralObject.SetValidValue(value, False, "ZALMETEC_TIPOARCHIVO")
                    ReportPropertyChanged("ZALMETEC_TIPOARCHIVO")
                End If
            End Set
        End Property
        Private _ZALMETEC_TIPOARCHIVO As String

        ''' <summary>
        ''' Optional, and it is the only column the factory leaves unset.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True)> _
        <DataMemberAttribute()> _
        Public Property ZALMETEC_CODTIPO() As String
            Get
                Return _ZALMETEC_CODTIPO
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_CODTIPO")
                _ZALMETEC_CODTIPO = StructuralObject.SetValidValue(value, True, "ZALMETEC_CODTIPO")
                ReportPropertyChanged("ZALMETEC_CODTIPO")
            End Set
        End Property
        Private _ZALMETEC_CODTIPO As String

#End Region
#Region "Factory Method"

        ''' <summary>
        ''' Create a new ZALMETEC_VINCULTIP object.
        ''' </summary>
        ''' <param name="zalmeTec_MANTENIMIENTO">Initial value of the ZALMETEC_MANTENIMIENTO property.</param>
        ''' <param name="zalmeTec_SUBRUTA">Initial value of the ZALMETEC_SUBRUTA property.</param>
        ''' <param name="zalmeTec_TIPOARCHIVO">Initial value of the ZALMETEC_TIPOARCHIVO property.</param>
        Public Shared Function CreateZALMETEC_VINCULTIP(zalmeTec_MANTENIMIENTO As String, zalmeTec_SUBRUTA As String, zalmeTec_TIPOARCHIVO As String) As ZALMETEC_VINCULTIP
            ' Sets both key parts and the required sub-path, while ZALMETEC_CODTIPO stays Nothing.
            Dim zalmeTec_VINCULTIP As New ZALMETEC_VINCULTIP()
            ' The three setters work on separate fields, so their order does not change the
            ' result. A Nothing ZALMETEC_SUBRUTA throws, while a Nothing key part is skipped by
            ' its equality check.
            zalmeTec_VINCULTIP.ZALMETEC_MANTENIMIENTO = zalmeTec_MANTENIMIENTO
            zalmeTec_VINCULTIP.ZALMETEC_SUBRUTA = zalmeTec_SUBRUTA
            zalmeTec_VINCULTIP.ZALMETEC_TIPOARCHIVO = zalmeTec_TIPOARCHIVO
            Return zalmeTec_VINCULTIP
        End Function

#End Region

    End Class

End Namespace
