' Maps one grid-column row onto an Entity Framework EntityObject so an ObjectContext can track,
' load and save it. Each scalar setter wraps its field write between ReportPropertyChanging and
' ReportPropertyChanged, which lets the change tracker record the edit. Each setter also runs the
' value through StructuralObject.SetValidValue, so required strings reject Nothing at assignment
' time. The link to the owning grid lives in the RelationshipManager rather than in a field, and
' ZALMETEC_GRID and ZALMETEC_GRIDReference are two views of that one reference under one
' association name. Code exposes the key through IModelBase, and Exists is an in-memory flag that
' the entity itself never changes.
Namespace v10ZalmetecModel
''' <summary>
''' Entity for one column of a grid, keyed by ZALMETEC_CODGRIDCAMPOS. IsReference:=True makes
''' DataContract serialization keep object identity, so a column and its ZALMETEC_GRID can be
''' serialized without endless recursion. Only members marked DataMember are carried; Exists is not.
''' </summary>
<Global.System.Serializable(), Global.System.Data.Entity.Core.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName:="WeltaRex.v10ZalmetecModel", Name:="ZALMETEC_GRIDCAMPOS"), Global.System.Runtime.Serialization.DataContractAttribute(IsReference:=True)> _
Public Class ZALMETEC_GRIDCAMPOS
    Inherits Global.System.Data.Entity.Core.Objects.DataClasses.EntityObject
    Implements WeltaRex.Base.IModelBase

    ''' <summary>
    ''' Backing field for Exists, starting False; it has no EDM mapping and no change notification,
    ''' so flipping it neither marks the entity modified nor reaches the database.
    ''' </summary>
    Private m_exists As Boolean = False
    #Region "Factory Method"
    
    '''<summary>
    '''Create a new ZALMETEC_GRIDCAMPOS object.
    '''</summary>
    '''<param name="zalmeTec_CAMPO">Initial value of the ZALMETEC_CAMPO property.</param>
    '''<param name="zalmeTec_CODGRID">Initial value of the ZALMETEC_CODGRID property.</param>
    '''<param name="zalmeTec_CODGRIDCAMPOS">Initial value of the ZALMETEC_CODGRIDCAMPOS property.</param>
    '''<param name="zalmeTec_ESCABECERA">Initial value of the ZALMETEC_ESCABECERA property.</param>
    '''<param name="zalmeTec_ESCLAVE">Initial value of the ZALMETEC_ESCLAVE property.</param>
    '''<param name="zalmeTec_NOMBRE">Initial value of the ZALMETEC_NOMBRE property.</param>
    '''<param name="zalmeTec_ORDEN">Initial value of the ZALMETEC_ORDEN property.</param>
    '''<param name="zalmeTec_TOTAL">Initial value of the ZALMETEC_TOTAL property.</param>
    '''<param name="zalmeTec_VISIBLE">Initial value of the ZALMETEC_VISIBLE property.</param>
    '''<param name="zalmeTec_DATATYPE">Initial value of the ZALMETEC_DATATYPE property.</param>
    '''<param name="zalmeTec_ACTUALIZABLE">Initial value of the ZALMETEC_ACTUALIZABLE property.</param>
    Public Shared Function CreateZALMETEC_GRIDCAMPOS(ByVal zalmeTec_CAMPO As String, ByVal zalmeTec_CODGRID As String, ByVal zalmeTec_CODGRIDCAMPOS As String, ByVal zalmeTec_ESCABECERA As String, ByVal zalmeTec_ESCLAVE As String, ByVal zalmeTec_NOMBRE As String, ByVal zalmeTec_ORDEN As Integer, ByVal zalmeTec_TOTAL As String, ByVal zalmeTec_VISIBLE As String, ByVal zalmeTec_DATATYPE As String, ByVal zalmeTec_ACTUALIZABLE As String) As ZALMETEC_GRIDCAMPOS
        ' Fills every non-nullable property through its public setter, so the same checks apply as
        ' for later edits: a Nothing for any required string throws a ConstraintException from
        ' SetValidValue. The nullable columns from ZALMETEC_FORMATSTRING onward stay Nothing. The
        ' key behaves differently because its setter skips equal values and a new entity's key
        ' field is Nothing, so passing Nothing as zalmeTec_CODGRIDCAMPOS leaves the key Nothing
        ' without raising anything.
        Dim entity As New ZALMETEC_GRIDCAMPOS()
        entity.ZALMETEC_CAMPO = zalmeTec_CAMPO
        entity.ZALMETEC_CODGRID = zalmeTec_CODGRID
        entity.ZALMETEC_CODGRIDCAMPOS = zalmeTec_CODGRIDCAMPOS
        entity.ZALMETEC_ESCABECERA = zalmeTec_ESCABECERA
        entity.ZALMETEC_ESCLAVE = zalmeTec_ESCLAVE
        entity.ZALMETEC_NOMBRE = zalmeTec_NOMBRE
        entity.ZALMETEC_ORDEN = zalmeTec_ORDEN
        entity.ZALMETEC_TOTAL = zalmeTec_TOTAL
        entity.ZALMETEC_VISIBLE = zalmeTec_VISIBLE
        entity.ZALMETEC_DATATYPE = zalmeTec_DATATYPE
        entity.ZALMETEC_ACTUALIZABLE = zalmeTec_ACTUALIZABLE
        Return entity
    End Function

    #End Region
    #Region "Primitive Properties"

    ''' <summary>
    ''' IsNullable:=false in the attribute and the false passed to SetValidValue in the setter go
    ''' together: the attribute tells EF the column is required, and the setter argument makes a
    ''' Nothing fail at assignment with a ConstraintException instead of waiting for the save.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_CAMPO() As String
        Get
            Return _ZALMETEC_CAMPO
        End Get
        Set(ByVal value As String)
            ' The string must equal the property name, because the change tracker looks the member
            ' up by it. The Changing call has to come before the field is overwritten so the
            ' tracker can still see the original value.
            Me.ReportPropertyChanging("ZALMETEC_CAMPO")
            Me._ZALMETEC_CAMPO = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_CAMPO")
            Me.ReportPropertyChanged("ZALMETEC_CAMPO")
        End Set
    End Property
    Private _ZALMETEC_CAMPO As String
    
    ''' <summary>
    ''' Holds the grid code as a plain required string. The ZALMETEC_GRID navigation below is kept
    ''' by the RelationshipManager under its own association, and nothing in this class copies
    ''' values between the two.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_CODGRID() As String
        Get
            Return _ZALMETEC_CODGRID
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_CODGRID")
            Me._ZALMETEC_CODGRID = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_CODGRID")
            Me.ReportPropertyChanged("ZALMETEC_CODGRID")
        End Set
    End Property
    Private _ZALMETEC_CODGRID As String
    
    ''' <summary>
    ''' EntityKeyProperty:=true makes this the identity EF uses to match the row, so two entities
    ''' carrying the same code cannot both be attached to one context.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_CODGRIDCAMPOS() As String
        Get
            Return _ZALMETEC_CODGRIDCAMPOS
        End Get
        Set(ByVal value As String)
            ' String.Equals here is ordinal and case-sensitive, and it treats Nothing as equal to
            ' Nothing. Reassigning the same text therefore skips both notifications, while
            ' changing "col1" to "COL1" counts as a change. The guard matters because the change
            ' tracker refuses edits to key members of an entity it already tracks, so only a real
            ' change reaches that check.
            If (Not String.Equals(Me._ZALMETEC_CODGRIDCAMPOS, value)) Then
                Me.ReportPropertyChanging("ZALMETEC_CODGRIDCAMPOS")
                Me._ZALMETEC_CODGRIDCAMPOS = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_CODGRIDCAMPOS")
                Me.ReportPropertyChanged("ZALMETEC_CODGRIDCAMPOS")
            End If
        End Set
    End Property
    Private _ZALMETEC_CODGRIDCAMPOS As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_ESCABECERA() As String
        Get
            Return _ZALMETEC_ESCABECERA
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_ESCABECERA")
            Me._ZALMETEC_ESCABECERA = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_ESCABECERA")
            Me.ReportPropertyChanged("ZALMETEC_ESCABECERA")
        End Set
    End Property
    Private _ZALMETEC_ESCABECERA As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_ESCLAVE() As String
        Get
            Return _ZALMETEC_ESCLAVE
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_ESCLAVE")
            Me._ZALMETEC_ESCLAVE = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_ESCLAVE")
            Me.ReportPropertyChanged("ZALMETEC_ESCLAVE")
        End Set
    End Property
    Private _ZALMETEC_ESCLAVE As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_NOMBRE() As String
        Get
            Return _ZALMETEC_NOMBRE
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_NOMBRE")
            Me._ZALMETEC_NOMBRE = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_NOMBRE")
            Me.ReportPropertyChanged("ZALMETEC_NOMBRE")
        End Set
    End Property
    Private _ZALMETEC_NOMBRE As String
    
    ''' <summary>
    ''' This column is Integer and not nullable, so a new entity holds 0 until it is set. The
    ''' value-type overload of SetValidValue returns the value unchanged, which means no range is
    ''' enforced here.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_ORDEN() As Integer
        Get
            Return _ZALMETEC_ORDEN
        End Get
        Set(ByVal value As Integer)
            Me.ReportPropertyChanging("ZALMETEC_ORDEN")
            Me._ZALMETEC_ORDEN = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, "ZALMETEC_ORDEN")
            Me.ReportPropertyChanged("ZALMETEC_ORDEN")
        End Set
    End Property
    Private _ZALMETEC_ORDEN As Integer
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_TOTAL() As String
        Get
            Return _ZALMETEC_TOTAL
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_TOTAL")
            Me._ZALMETEC_TOTAL = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_TOTAL")
            Me.ReportPropertyChanged("ZALMETEC_TOTAL")
        End Set
    End Property
    Private _ZALMETEC_TOTAL As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_VISIBLE() As String
        Get
            Return _ZALMETEC_VISIBLE
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_VISIBLE")
            Me._ZALMETEC_VISIBLE = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_VISIBLE")
            Me.ReportPropertyChanged("ZALMETEC_VISIBLE")
        End Set
    End Property
    Private _ZALMETEC_VISIBLE As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_DATATYPE() As String
        Get
            Return _ZALMETEC_DATATYPE
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_DATATYPE")
            Me._ZALMETEC_DATATYPE = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_DATATYPE")
            Me.ReportPropertyChanged("ZALMETEC_DATATYPE")
        End Set
    End Property
    Private _ZALMETEC_DATATYPE As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_ACTUALIZABLE() As String
        Get
            Return _ZALMETEC_ACTUALIZABLE
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_ACTUALIZABLE")
            Me._ZALMETEC_ACTUALIZABLE = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, false, "ZALMETEC_ACTUALIZABLE")
            Me.ReportPropertyChanged("ZALMETEC_ACTUALIZABLE")
        End Set
    End Property
    Private _ZALMETEC_ACTUALIZABLE As String
    
    ''' <summary>
    ''' From this property on, the columns are nullable: IsNullable:=true and the true passed to
    ''' SetValidValue let Nothing be stored. The factory method leaves every one of them Nothing.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_FORMATSTRING() As String
        Get
            Return _ZALMETEC_FORMATSTRING
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_FORMATSTRING")
            Me._ZALMETEC_FORMATSTRING = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_FORMATSTRING")
            Me.ReportPropertyChanged("ZALMETEC_FORMATSTRING")
        End Set
    End Property
    Private _ZALMETEC_FORMATSTRING As String
    
    ''' <summary>
    ''' Nothing here means no stored width, which is distinct from a width of 0.
    ''' </summary>
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_WIDTH() As Global.System.Nullable(Of Integer)
        Get
            Return _ZALMETEC_WIDTH
        End Get
        Set(ByVal value As Global.System.Nullable(Of Integer))
            Me.ReportPropertyChanging("ZALMETEC_WIDTH")
            ' The Nullable(Of Integer) overload of SetValidValue takes no nullability flag and
            ' passes the value through, so both Nothing and any integer are kept as given.
            Me._ZALMETEC_WIDTH = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, "ZALMETEC_WIDTH")
            Me.ReportPropertyChanged("ZALMETEC_WIDTH")
        End Set
    End Property
    Private _ZALMETEC_WIDTH As Global.System.Nullable(Of Integer)
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_POSIBLESOPCIONES() As String
        Get
            Return _ZALMETEC_POSIBLESOPCIONES
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_POSIBLESOPCIONES")
            Me._ZALMETEC_POSIBLESOPCIONES = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_POSIBLESOPCIONES")
            Me.ReportPropertyChanged("ZALMETEC_POSIBLESOPCIONES")
        End Set
    End Property
    Private _ZALMETEC_POSIBLESOPCIONES As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_VALORDEFECTO() As String
        Get
            Return _ZALMETEC_VALORDEFECTO
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_VALORDEFECTO")
            Me._ZALMETEC_VALORDEFECTO = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_VALORDEFECTO")
            Me.ReportPropertyChanged("ZALMETEC_VALORDEFECTO")
        End Set
    End Property
    Private _ZALMETEC_VALORDEFECTO As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_ACTUALIZARCLAVE() As String
        Get
            Return _ZALMETEC_ACTUALIZARCLAVE
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_ACTUALIZARCLAVE")
            Me._ZALMETEC_ACTUALIZARCLAVE = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_ACTUALIZARCLAVE")
            Me.ReportPropertyChanged("ZALMETEC_ACTUALIZARCLAVE")
        End Set
    End Property
    Private _ZALMETEC_ACTUALIZARCLAVE As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_ACTUALIZARTABLA() As String
        Get
            Return _ZALMETEC_ACTUALIZARTABLA
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_ACTUALIZARTABLA")
            Me._ZALMETEC_ACTUALIZARTABLA = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_ACTUALIZARTABLA")
            Me.ReportPropertyChanged("ZALMETEC_ACTUALIZARTABLA")
        End Set
    End Property
    Private _ZALMETEC_ACTUALIZARTABLA As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_ACTUALIZABLEMEMO() As String
        Get
            Return _ZALMETEC_ACTUALIZABLEMEMO
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_ACTUALIZABLEMEMO")
            Me._ZALMETEC_ACTUALIZABLEMEMO = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_ACTUALIZABLEMEMO")
            Me.ReportPropertyChanged("ZALMETEC_ACTUALIZABLEMEMO")
        End Set
    End Property
    Private _ZALMETEC_ACTUALIZABLEMEMO As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_ACTUALIZARCAMPO() As String
        Get
            Return _ZALMETEC_ACTUALIZARCAMPO
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_ACTUALIZARCAMPO")
            Me._ZALMETEC_ACTUALIZARCAMPO = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_ACTUALIZARCAMPO")
            Me.ReportPropertyChanged("ZALMETEC_ACTUALIZARCAMPO")
        End Set
    End Property
    Private _ZALMETEC_ACTUALIZARCAMPO As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_SELECTVISTA() As String
        Get
            Return _ZALMETEC_SELECTVISTA
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_SELECTVISTA")
            Me._ZALMETEC_SELECTVISTA = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_SELECTVISTA")
            Me.ReportPropertyChanged("ZALMETEC_SELECTVISTA")
        End Set
    End Property
    Private _ZALMETEC_SELECTVISTA As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_SELECTCAMPO() As String
        Get
            Return _ZALMETEC_SELECTCAMPO
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_SELECTCAMPO")
            Me._ZALMETEC_SELECTCAMPO = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_SELECTCAMPO")
            Me.ReportPropertyChanged("ZALMETEC_SELECTCAMPO")
        End Set
    End Property
    Private _ZALMETEC_SELECTCAMPO As String
    
    <Global.System.Data.Entity.Core.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_POSIBLESCOLORES() As String
        Get
            Return _ZALMETEC_POSIBLESCOLORES
        End Get
        Set(ByVal value As String)
            Me.ReportPropertyChanging("ZALMETEC_POSIBLESCOLORES")
            Me._ZALMETEC_POSIBLESCOLORES = Global.System.Data.Entity.Core.Objects.DataClasses.StructuralObject.SetValidValue(value, true, "ZALMETEC_POSIBLESCOLORES")
            Me.ReportPropertyChanged("ZALMETEC_POSIBLESCOLORES")
        End Set
    End Property
    Private _ZALMETEC_POSIBLESCOLORES As String

    #End Region
    #Region "Navigation Properties"

    ''' <summary>
    ''' XmlIgnore and SoapIgnore stop the XML and SOAP serializers from walking from column to grid
    ''' and back, while DataMember keeps the grid in DataContract output. The namespace, association
    ''' and role strings must match the EDM exactly, and they are repeated verbatim in the getter,
    ''' in the setter and in ZALMETEC_GRIDReference.
    ''' </summary>
    <Global.System.Xml.Serialization.XmlIgnoreAttribute(),Global.System.Xml.Serialization.SoapIgnoreAttribute(),Global.System.Runtime.Serialization.DataMemberAttribute(),Global.System.Data.Entity.Core.Objects.DataClasses.EdmRelationshipNavigationPropertyAttribute("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID")>  _
    Public Property ZALMETEC_GRID() As ZALMETEC_GRID
        Get
            ' Reads the grid through the RelationshipManager on every call, because no field
            ' caches it; the result is Nothing whenever the reference currently holds no grid.
            Return CType(Me, Global.System.Data.Entity.Core.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRID)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID").Value
        End Get
        Set(ByVal value As ZALMETEC_GRID)
            ' Assigning a grid sets the relationship in the RelationshipManager, and assigning
            ' Nothing clears it; ZALMETEC_CODGRID is a separate property that this setter does not
            ' write.
            CType(Me, Global.System.Data.Entity.Core.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRID)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID").Value = value
        End Set
    End Property
    
    ''' <summary>
    ''' Browsable(false) hides this member from property grids and designers. The EntityReference it
    ''' returns exposes Load and IsLoaded for the same association that ZALMETEC_GRID reads.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false),Global.System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ZALMETEC_GRIDReference() As Global.System.Data.Entity.Core.Objects.DataClasses.EntityReference(Of ZALMETEC_GRID)
        Get
            Return CType(Me, Global.System.Data.Entity.Core.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of ZALMETEC_GRID)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID")
        End Get
        Set(ByVal value As Global.System.Data.Entity.Core.Objects.DataClasses.EntityReference(Of ZALMETEC_GRID))
            ' A Nothing value is ignored, which leaves the existing reference in place. A
            ' non-Nothing value is handed to InitializeRelatedReference, and because the property
            ' is a DataMember, DataContract deserialization restores the reference through this
            ' setter.
            If (Not (value) Is Nothing) Then
                CType(Me, Global.System.Data.Entity.Core.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of ZALMETEC_GRID)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRID", value)
            End If
        End Set
    End Property

    #End Region
    ''' <summary>
    ''' Presents the key as the IModelBase code, so a write here goes through the
    ''' ZALMETEC_CODGRIDCAMPOS setter and is subject to the same equality guard and the same rule
    ''' for tracked entities.
    ''' </summary>
    Public Property Code As String Implements WeltaRex.Base.IModelBase.Code
        Get
            Return Me.ZALMETEC_CODGRIDCAMPOS
        End Get
        Set(ByVal value As String)
            Me.ZALMETEC_CODGRIDCAMPOS = value
        End Set
    End Property

    ''' <summary>
    ''' This property is not mapped to any column, so a freshly materialized entity reports False
    ''' until a caller sets it; nothing in this class assigns it.
    ''' </summary>
    Public Property Exists As Boolean
        Get
            Return m_exists
        End Get
        Set(ByVal value As Boolean)
            m_exists = value
        End Set
    End Property

End Class
End Namespace
