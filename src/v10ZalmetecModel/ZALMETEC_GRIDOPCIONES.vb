' Defines the grid option entity for the Entity Framework object context. Each scalar setter
' reports the change before and after storing the value, which keeps the context's change tracking
' in step, and the non-nullable columns reject Nothing through StructuralObject.SetValidValue. The
' option is tied to one ZALMETEC_GRID and holds a collection of ZALMETEC_GRIDEXCEPCIONES, and both
' are reached through the relationship manager, not through stored fields. Code exposes the key so
' cBaseService can work with the type.
Imports System.ComponentModel
Imports System.Data.Entity.Core.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace v10ZalmetecModel
    ''' <summary>
    ''' Grid option row. Only ZALMETEC_CODOPCION is the entity key. ZALMETEC_CODGRID is an ordinary
    ''' required column, not part of the key.
    ''' </summary>
    <EdmEntityType(NamespaceName:="WeltaRex.v10ZalmetecModel", Name:="ZALMETEC_GRIDOPCIONES"), DataContract(IsReference:=True), Serializable()>
    Public Class ZALMETEC_GRIDOPCIONES
        Inherits EntityObject
        Implements WeltaRex.Base.IModelBase
#Region "Primitive Properties"
        ''' <summary>
        ''' Required: SetValidValue with False throws a ConstraintException when the value is
        ''' Nothing. Unlike the key setter, it reports a change even when the same value is assigned
        ''' again.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=False), DataMember()> _
        Public Property ZALMETEC_CODGRID() As String
            Get
                Return _ZALMETEC_CODGRID
            End Get
            Set(value As String)
                ReportPropertyChanging("ZALMETEC_CODGRID")
                _ZALMETEC_CODGRID = StructuralObject.SetValidValue(value, False, "ZALMETEC_CODGRID")
                ReportPropertyChanged("ZALMETEC_CODGRID")
            End Set
        End Property
        Private _ZALMETEC_CODGRID As String

        <EdmScalarProperty(EntityKeyProperty:=True, IsNullable:=False), DataMember()> _
        Public Property ZALMETEC_CODOPCION() As String
            Get
                Return _ZALMETEC_CODOPCION
            End Get
            Set(value As String)
                ' String.Equals compares ordinally and case-sensitively, so changing "ab" to "AB"
                ' counts as a change. An unchanged value is not reported at all, and the Entity
                ' Framework refuses a change to the key of an entity the context already tracks.
                If Not String.Equals(_ZALMETEC_CODOPCION, value) Then
                    ReportPropertyChanging("ZALMETEC_CODOPCION")
                    _ZALMETEC_CODOPCION = StructuralObject.SetValidValue(value, False, "ZALMETEC_CODOPCION")
                    ReportPropertyChanged("ZALMETEC_CODOPCION")
                End If
            End Set
        End Property
        Private _ZALMETEC_CODOPCION As String

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=False), DataMember()> _
        Public Property ZALMETEC_NOMBRE() As String
            Get
                Return _ZALMETEC_NOMBRE
            End Get
            Set(value As String)
                ReportPropertyChanging("ZALMETEC_NOMBRE")
                _ZALMETEC_NOMBRE = StructuralObject.SetValidValue(value, False, "ZALMETEC_NOMBRE")
                ReportPropertyChanged("ZALMETEC_NOMBRE")
            End Set
        End Property
        Private _ZALMETEC_NOMBRE As String

        ''' <summary>
        ''' An Integer column starts at 0 on a new object, and SetValidValue passes the value
        ''' through without any check.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=False), DataMember()> _
        Public Property ZALMETEC_ORDEN() As Integer
            Get
                Return _ZALMETEC_ORDEN
            End Get
            Set(value As Integer)
                ReportPropertyChanging("ZALMETEC_ORDEN")
                _ZALMETEC_ORDEN = StructuralObject.SetValidValue(value, "ZALMETEC_ORDEN")
                ReportPropertyChanged("ZALMETEC_ORDEN")
            End Set
        End Property
        Private _ZALMETEC_ORDEN As Integer

        ''' <summary>
        ''' Passing True to SetValidValue lets this column and the three after it hold Nothing.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True), DataMember()> _
        Public Property ZALMETEC_CAMPOSCONTROL() As String
            Get
                Return _ZALMETEC_CAMPOSCONTROL
            End Get
            Set(value As String)
                ReportPropertyChanging("ZALMETEC_CAMPOSCONTROL")
                _ZALMETEC_CAMPOSCONTROL = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOSCONTROL")
                ReportPropertyChanged("ZALMETEC_CAMPOSCONTROL")
            End Set
        End Property
        Private _ZALMETEC_CAMPOSCONTROL As String

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True), DataMember()> _
        Public Property ZALMETEC_CAMPOSCONTROLMENSAJE() As String
            Get
                Return _ZALMETEC_CAMPOSCONTROLMENSAJE
            End Get
            Set(value As String)
                ReportPropertyChanging("ZALMETEC_CAMPOSCONTROLMENSAJE")
                _ZALMETEC_CAMPOSCONTROLMENSAJE = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOSCONTROLMENSAJE")
                ReportPropertyChanged("ZALMETEC_CAMPOSCONTROLMENSAJE")
            End Set
        End Property
        Private _ZALMETEC_CAMPOSCONTROLMENSAJE As String

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True), DataMember()> _
        Public Property ZALMETEC_CAMPOSOBLIGATORIOS() As String
            Get
                Return _ZALMETEC_CAMPOSOBLIGATORIOS
            End Get
            Set(value As String)
                ReportPropertyChanging("ZALMETEC_CAMPOSOBLIGATORIOS")
                _ZALMETEC_CAMPOSOBLIGATORIOS = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOSOBLIGATORIOS")
                ReportPropertyChanged("ZALMETEC_CAMPOSOBLIGATORIOS")
            End Set
        End Property
        Private _ZALMETEC_CAMPOSOBLIGATORIOS As String

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True), DataMember()> _
        Public Property ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE() As String
            Get
                Return _ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE
            End Get
            Set(value As String)
                ReportPropertyChanging("ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE")
                _ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE")
                ReportPropertyChanged("ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE")
            End Set
        End Property
        Private _ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE As String

        ''' <summary>
        ''' Sets only the four required columns, and the optional text columns stay Nothing.
        ''' ZALMETEC_CODOPCION starts as Nothing, so its setter sees a change and reports it.
        ''' </summary>
        Public Shared Function CreateZALMETEC_GRIDOPCIONES(zalmeTec_CODGRID As String, zalmeTec_CODOPCION As String, zalmeTec_NOMBRE As String, zalmeTec_ORDEN As Integer) As ZALMETEC_GRIDOPCIONES
            ' Each assignment goes through the property setters, so the same checks apply. A
            ' Nothing for zalmeTec_CODGRID or zalmeTec_NOMBRE throws, while a Nothing key matches
            ' the unset field, skips the setter body and stays Nothing.
            Dim zalmeTec_GRIDOPCIONES As New ZALMETEC_GRIDOPCIONES()
            zalmeTec_GRIDOPCIONES.ZALMETEC_CODGRID = zalmeTec_CODGRID
            zalmeTec_GRIDOPCIONES.ZALMETEC_CODOPCION = zalmeTec_CODOPCION
            zalmeTec_GRIDOPCIONES.ZALMETEC_NOMBRE = zalmeTec_NOMBRE
            zalmeTec_GRIDOPCIONES.ZALMETEC_ORDEN = zalmeTec_ORDEN
            Return zalmeTec_GRIDOPCIONES
        End Function

#End Region
#Region "Navigation Properties"

        <XmlIgnore(), SoapIgnore(), DataMember()> _
        <EdmRelationshipNavigationProperty("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID")> _
        Public Property ZALMETEC_GRID() As ZALMETEC_GRID
            Get
                ' Value is Nothing when the related grid has not been loaded into the context and
                ' lazy loading does not fetch it.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRID)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID").Value
            End Get
            Set(value As ZALMETEC_GRID)
                ' Assigning a grid sets or replaces the relationship, and assigning Nothing
                ' removes it.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRID)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Browsable False hides this property from designers. The reference object allows an
        ''' explicit Load of the grid and carries the relationship through data-contract
        ''' serialization.
        ''' </summary>
        <BrowsableAttribute(False), DataMemberAttribute()> _
        Public Property ZALMETEC_GRIDReference() As EntityReference(Of ZALMETEC_GRID)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRID)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID")
            End Get
            Set(value As EntityReference(Of ZALMETEC_GRID))
                ' A Nothing value is ignored. Otherwise the given reference is wired into this
                ' entity's relationship manager, which is how deserialization restores it.
                If value IsNot Nothing Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of ZALMETEC_GRID)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID", value)
                End If
            End Set
        End Property

        <XmlIgnore(), SoapIgnore(), DataMember()> _
        <EdmRelationshipNavigationProperty("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDEXCEPCIONES")> _
        Public Property ZALMETEC_GRIDEXCEPCIONES() As EntityCollection(Of ZALMETEC_GRIDEXCEPCIONES)
            Get
                ' Returns the live collection for the relationship on ZALMETEC_CODOPCION, so
                ' adding or removing items changes the relationships the context tracks.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of ZALMETEC_GRIDEXCEPCIONES)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDEXCEPCIONES")
            End Get
            Set(value As EntityCollection(Of ZALMETEC_GRIDEXCEPCIONES))
                If value IsNot Nothing Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of ZALMETEC_GRIDEXCEPCIONES)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDEXCEPCIONES", value)
                End If
            End Set
        End Property

#End Region

        Public Property Code As String Implements WeltaRex.Base.IModelBase.Code
            Get
                ' Code reads the key ZALMETEC_CODOPCION, so cBaseService.Save treats an option
                ' whose key is empty or "0" as new.
                Return ZALMETEC_CODOPCION
            End Get
            Set(value As String)

            End Set
        End Property
    End Class
End Namespace
