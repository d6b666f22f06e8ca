' Maps one validation-exception row, tied to a grid option through ZALMETEC_CODOPCION, onto an
' Entity Framework EntityObject. Every setter notifies the change tracker before and after its
' write and passes the value through SetValidValue. All four string columns are required, so
' assigning Nothing to any of them is rejected. The owning option is reached through the
' RelationshipManager under one association name, shared by ZALMETEC_GRIDOPCIONES and its
' Reference property. Code turns the integer key into text for IModelBase.
Namespace v10ZalmetecModel
''' <summary>
''' Entity for one validation exception tied to a grid option, keyed by the integer
''' ZALMETEC_IDGRIDEXCEPCIONES. IsReference:=True keeps object identity when an option and its
''' exceptions are serialized together.
''' </summary>
<Global.System.Serializable(), Global.System.Data.Entity.Core.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName:="WeltaRex.v10ZalmetecModel", Name:="ZALMETEC_GRIDEXCEPCIONES"), Global.System.Runtime.Serialization.DataContractAttribute(IsReference:=True)> _
Public Class ZALMETEC_GRIDEXCEPCIONES
    Inherits Global.System.Data.Entity.Core.Objects.DataClasses.EntityObject
    Implements WeltaRex.Base.IModelBase

    #Region "Factory Method"
    
    '''<summary>
    '''Create a new ZALMETEC_GRIDEXCEPCIONES object.
    '''</summary>
    '''<param name="zalmeTec_CAMPOEXCEPCION">Initial value of the ZALMETEC_CAMPOEXCEPCION property.</param>
    '''<param name="zalmeTec_CODOPCION">Initial value of the ZALMETEC_CODOPCION property.</param>
    '''<param name="zalmeTec_IDGRIDEXCEPCIONES">Initial value of the ZALMETEC_IDGRIDEXCEPCIONES property.</param>
    '''<param name="zalmeTec_MENSAJEEXCEPCION">Initial value of the ZALMETEC_MENSAJEEXCEPCION property.</param>
    '''<param name="zalmeTec_VALORESEXCEPCION">Initial value of the ZALMETEC_VALORESEXCEPCION property.</param>
    Public Shared Function CreateZALMETEC_GRIDEXCEPCIONES(ByVal zalmeTec_CAMPOEXCEPCION As String, ByVal zalmeTec_CODOPCION As String, ByVal zalmeTec_IDGRIDEXCEPCIONES As Integer, ByVal zalmeTec_MENSAJEEXCEPCION As String, ByVal zalmeTec_VALORESEXCEPCION As String) As ZALMETEC_GRIDEXCEPCIONES
        ' Sets every column through its setter, so a Nothing for any of the four strings throws a
        ' ConstraintException. The key setter skips equal values and a new entity's key field is
        ' 0, so passing 0 for zalmeTec_IDGRIDEXCEPCIONES sends no change notification and still
        ' ends with a key of 0.
        Dim entity As New ZALMETEC_GRIDEXCEPCIONES()
        entity.ZALMETEC_CAMPOEXCEPCION = zalmeTec_CAMPOEXCEPCION
        entity.ZALMETEC_CODOPCION = zalmeTec_CODOPCION
        entity.ZALMETEC_IDGRIDEXCEPCIONES = zalmeTec_IDGRIDEXCEPCIONES
        entity.ZALMETEC_MENSAJEEXCEPCION = zalmeTec_MENSAJEEXCEPCION
        entity.ZALMETEC_VALORESEXCEPCION = zalmeTec_VALORESEXCEPCION
        Return entity
    End Function

    #End Region
    #Region "Primitive Properties"

    ''' <summary>
    ''' Required column: the false passed to SetValidValue makes a Nothing assignment throw instead
    ''' of storing it.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_CAMPOEXCEPCION() As String
        Get
            Return _ZALMETEC_CAMPOEXCEPCION
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_CAMPOEXCEPCION")
            Me._ZALMETEC_CAMPOEXCEPCION = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_CAMPOEXCEPCION")
            Me.ReportPropertyChanged("ZALMETEC_CAMPOEXCEPCION")
        End Set
    End Property
    Private _ZALMETEC_CAMPOEXCEPCION As String
    
    ''' <summary>
    ''' CODOPCION is a required plain string. The related option is reached separately through
    ''' ZALMETEC_GRIDOPCIONES, and this class copies nothing between the two.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_CODOPCION() As String
        Get
            Return _ZALMETEC_CODOPCION
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_CODOPCION")
            Me._ZALMETEC_CODOPCION = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_CODOPCION")
            Me.ReportPropertyChanged("ZALMETEC_CODOPCION")
        End Set
    End Property
    Private _ZALMETEC_CODOPCION As String
    
    ''' <summary>
    ''' Integer key that defaults to 0 on a new instance; EF identifies the row by it, so two
    ''' exceptions with the same id cannot be attached to one context.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_IDGRIDEXCEPCIONES() As Integer
        Get
            Return _ZALMETEC_IDGRIDEXCEPCIONES
        End Get
        Set(ByVal value As Integer)
            ' Plain integer comparison: setting 7 when the key is already 7 skips both
            ' notifications, so only a real change reaches the tracker, which refuses key edits on
            ' an attached entity.
            If (Me._ZALMETEC_IDGRIDEXCEPCIONES <> value) Then
                Me.ReportPropertyChanging("ZALMETEC_IDGRIDEXCEPCIONES")
                Me._ZALMETEC_IDGRIDEXCEPCIONES = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, "ZALMETEC_IDGRIDEXCEPCIONES")
                Me.ReportPropertyChanged("ZALMETEC_IDGRIDEXCEPCIONES")
            End If
        End Set
    End Property
    Private _ZALMETEC_IDGRIDEXCEPCIONES As Integer
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_MENSAJEEXCEPCION() As String
        Get
            Return _ZALMETEC_MENSAJEEXCEPCION
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_MENSAJEEXCEPCION")
            Me._ZALMETEC_MENSAJEEXCEPCION = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_MENSAJEEXCEPCION")
            Me.ReportPropertyChanged("ZALMETEC_MENSAJEEXCEPCION")
        End Set
    End Property
    Private _ZALMETEC_MENSAJEEXCEPCION As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_VALORESEXCEPCION() As String
        Get
            Return _ZALMETEC_VALORESEXCEPCION
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_VALORESEXCEPCION")
            Me._ZALMETEC_VALORESEXCEPCION = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_VALORESEXCEPCION")
            Me.ReportPropertyChanged("ZALMETEC_VALORESEXCEPCION")
        End Set
    End Property
    Private _ZALMETEC_VALORESEXCEPCION As String

    #End Region
    #Region "Navigation Properties"

    ''' <summary>
    ''' XmlIgnore and SoapIgnore drop the option from XML and SOAP output, while DataMember keeps it
    ''' for DataContract serialization. The association string must stay identical here, in the
    ''' setter and in ZALMETEC_GRIDOPCIONESReference.
    ''' </summary>
    <Global.System.Xml.Serialization.XmlIgnoreAttribute(),Global.System.Xml.Serialization.SoapIgnoreAttribute(),Global.System.Runtime.Serialization.DataMemberAttribute(),Global.System.Data.Entity.Core.Objects.DataClasses.EdmRelationshipNavigationPropertyAttribute("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDOPCIONES")>  _
    Public Property ZALMETEC_GRIDOPCIONES() As ZALMETEC_GRIDOPCIONES
        Get
            ' Not cached in any field: the result is whatever the reference holds at the moment of
            ' the call, and it is Nothing when no option is attached or assigned.
            Return CType(Me, Global.System.Data.Entity.Core.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRIDOPCIONES)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDOPCIONES").Value
        End Get
        Set(ByVal value As ZALMETEC_GRIDOPCIONES)
            ' Assigning an option sets the relationship and assigning Nothing clears it;
            ' ZALMETEC_CODOPCION is a separate property that this setter does not write.
            CType(Me, Global.System.Data.Entity.Core.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRIDOPCIONES)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDOPCIONES").Value = value
        End Set
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_GRIDOPCIONESReference() As Global.System.Data.Entity.Core.Objects.DataClasses.EntityReference(Of ZALMETEC_GRIDOPCIONES)
        Get
            Return CType(Me, Global.System.Data.Entity.Core.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRIDOPCIONES)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDOPCIONES")
        End Get
        Set(ByVal value As Global.System.Data.Entity.Core.Objects.DataClasses.EntityReference(Of ZALMETEC_GRIDOPCIONES))
            ' Nothing is ignored, which leaves the current reference untouched. A non-Nothing
            ' value goes to InitializeRelatedReference, and DataContract deserialization reaches
            ' that call through this DataMember setter.
            If (Not (value) Is Nothing) Then
                CType(Me, Global.System.Data.Entity.Core.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of ZALMETEC_GRIDOPCIONES)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDEXCEPCIONES_ZALMETEC_GRIDOPCIONES_ZALMETEC_CODOPCION", "ZALMETEC_GRIDOPCIONES", value)
            End If
        End Set
    End Property

    #End Region
    ''' <summary>
    ''' The getter converts the integer key with CStr, so a key of 42 reads as "42" and a new entity
    ''' reads as "0".
    ''' </summary>
    Public Property Code As String Implements WeltaRex.Base.IModelBase.Code
        Get
            Return CStr(Me.ZALMETEC_IDGRIDEXCEPCIONES)
        End Get
        Set(ByVal value As String)

        End Set
    End Property

End Class
End Namespace
