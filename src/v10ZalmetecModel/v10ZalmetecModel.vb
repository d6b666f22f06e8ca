Option Strict On
Option Explicit On

Imports System
Imports System.Data.Entity.Core.EntityClient
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Core.Objects.DataClasses
Imports System.Runtime.Serialization

Namespace v10ZalmetecModel
    
    #Region "Contexts"
    
    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    Partial Public Class v10ZalmetecEntities
        Inherits ObjectContext
        
        #Region "Constructors"
        
        ''' <summary>
        ''' Initializes a new v10ZalmetecEntities object using the connection string found in the 'v10ZalmetecEntities' section of the application configuration file.
        ''' </summary>
        Public Sub New()
            ' The connection string comes from the v10ZalmetecEntities entry of the application
            ' configuration file; the second argument is the default container, which lets the
            ' entity set names below be used without a container prefix.
            MyBase.New("name=v10ZalmetecEntities", "v10ZalmetecEntities")
			' Every constructor turns lazy loading on, so navigation properties load on first
			' access unless the caller switches it off afterwards, as cUnitOfWork does with its
			' own flag.
			Me.ContextOptions.LazyLoadingEnabled = True
            ' Partial method hook: another part of this class may implement it to run setup after
            ' construction; without an implementation the call does nothing.
            OnContextCreated
        End Sub
        
        ''' <summary>
        ''' Initialize a new v10ZalmetecEntities object.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            ' Accepts either a "name=..." reference to a configuration entry or a full entity
            ' connection string with metadata, provider and provider connection string.
            MyBase.New(connectionString, "v10ZalmetecEntities")
			Me.ContextOptions.LazyLoadingEnabled = True
            OnContextCreated
        End Sub
        
        ''' <summary>
        ''' Initialize a new v10ZalmetecEntities object.
        ''' </summary>
        Public Sub New(ByVal connection As EntityConnection)
            ' Uses an already built EntityConnection, so the metadata and store connection come
            ' from the caller rather than from configuration.
            MyBase.New(connection, "v10ZalmetecEntities")
			Me.ContextOptions.LazyLoadingEnabled = True
            OnContextCreated
        End Sub
        
        #End Region
        
        #Region "Partial Methods"
        
        Partial Private Sub OnContextCreated()
        End Sub
        
        #End Region
        
        #Region "ObjectSet Properties"
        
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        Public  ReadOnly Property ZALMETEC_VINCULCAB() As ObjectSet(Of ZALMETEC_VINCULCAB)
            Get
                ' Each set is created on first access and cached in its backing field, so repeated
                ' reads return the same ObjectSet for the life of this context.
                If (Me._ZALMETEC_VINCULCAB Is Nothing) Then
                    ' The name passed must match the entity set in the model container; a mismatch
                    ' fails only at runtime, when the set is first requested.
                    Me._ZALMETEC_VINCULCAB = MyBase.CreateObjectSet(Of ZALMETEC_VINCULCAB)("ZALMETEC_VINCULCAB")
                End If
                Return Me._ZALMETEC_VINCULCAB
            End Get
        End Property
        Private _ZALMETEC_VINCULCAB As ObjectSet(Of ZALMETEC_VINCULCAB)
        
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        Public  ReadOnly Property ZALMETEC_VINCULTIP() As ObjectSet(Of ZALMETEC_VINCULTIP)
            Get
                If (Me._ZALMETEC_VINCULTIP Is Nothing) Then
                    Me._ZALMETEC_VINCULTIP = MyBase.CreateObjectSet(Of ZALMETEC_VINCULTIP)("ZALMETEC_VINCULTIP")
                End If
                Return Me._ZALMETEC_VINCULTIP
            End Get
        End Property
        Private _ZALMETEC_VINCULTIP As ObjectSet(Of ZALMETEC_VINCULTIP)
        
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        Public  ReadOnly Property ZALMETEC_GRIDCAMPOS() As ObjectSet(Of ZALMETEC_GRIDCAMPOS)
            Get
                If (Me._ZALMETEC_GRIDCAMPOS Is Nothing) Then
                    Me._ZALMETEC_GRIDCAMPOS = MyBase.CreateObjectSet(Of ZALMETEC_GRIDCAMPOS)("ZALMETEC_GRIDCAMPOS")
                End If
                Return Me._ZALMETEC_GRIDCAMPOS
            End Get
        End Property
        Private _ZALMETEC_GRIDCAMPOS As ObjectSet(Of ZALMETEC_GRIDCAMPOS)
        
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        Public  ReadOnly Property ZALMETEC_GRIDOPCIONES() As ObjectSet(Of ZALMETEC_GRIDOPCIONES)
            Get
                If (Me._ZALMETEC_GRIDOPCIONES Is Nothing) Then
                    Me._ZALMETEC_GRIDOPCIONES = MyBase.CreateObjectSet(Of ZALMETEC_GRIDOPCIONES)("ZALMETEC_GRIDOPCIONES")
                End If
                Return Me._ZALMETEC_GRIDOPCIONES
            End Get
        End Property
        Private _ZALMETEC_GRIDOPCIONES As ObjectSet(Of ZALMETEC_GRIDOPCIONES)
        
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        Public  ReadOnly Property ZALMETEC_CONFIG() As ObjectSet(Of ZALMETEC_CONFIG)
            Get
                If (Me._ZALMETEC_CONFIG Is Nothing) Then
                    Me._ZALMETEC_CONFIG = MyBase.CreateObjectSet(Of ZALMETEC_CONFIG)("ZALMETEC_CONFIG")
                End If
                Return Me._ZALMETEC_CONFIG
            End Get
        End Property
        Private _ZALMETEC_CONFIG As ObjectSet(Of ZALMETEC_CONFIG)
        
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        Public  ReadOnly Property ZALMETEC_GRID() As ObjectSet(Of ZALMETEC_GRID)
            Get
                If (Me._ZALMETEC_GRID Is Nothing) Then
                    Me._ZALMETEC_GRID = MyBase.CreateObjectSet(Of ZALMETEC_GRID)("ZALMETEC_GRID")
                End If
                Return Me._ZALMETEC_GRID
            End Get
        End Property
        Private _ZALMETEC_GRID As ObjectSet(Of ZALMETEC_GRID)
        
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        Public  ReadOnly Property ZALMETEC_GRIDEXCEPCIONES() As ObjectSet(Of ZALMETEC_GRIDEXCEPCIONES)
            Get
                If (Me._ZALMETEC_GRIDEXCEPCIONES Is Nothing) Then
                    Me._ZALMETEC_GRIDEXCEPCIONES = MyBase.CreateObjectSet(Of ZALMETEC_GRIDEXCEPCIONES)("ZALMETEC_GRIDEXCEPCIONES")
                End If
                Return Me._ZALMETEC_GRIDEXCEPCIONES
            End Get
        End Property
        Private _ZALMETEC_GRIDEXCEPCIONES As ObjectSet(Of ZALMETEC_GRIDEXCEPCIONES)
        
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        Public  ReadOnly Property ZALMETEC_VINCULDET() As ObjectSet(Of ZALMETEC_VINCULDET)
            Get
                If (Me._ZALMETEC_VINCULDET Is Nothing) Then
                    Me._ZALMETEC_VINCULDET = MyBase.CreateObjectSet(Of ZALMETEC_VINCULDET)("ZALMETEC_VINCULDET")
                End If
                Return Me._ZALMETEC_VINCULDET
            End Get
        End Property
        Private _ZALMETEC_VINCULDET As ObjectSet(Of ZALMETEC_VINCULDET)
        
        #End Region
        
        #Region "AddTo Methods"
        
        ''' <summary>
        ''' Deprecated Method for adding a new object to the ZALMETEC_VINCULCAB EntitySet. Consider using the .Add method of the associated ObjectSet(Of T) property instead.
        ''' </summary>
        Public Sub AddToZALMETEC_VINCULCAB(ByVal zalmeTec_VINCULCAB As ZALMETEC_VINCULCAB)
            ' AddObject only marks the entity as Added in this context; no row is written until
            ' SaveChanges runs.
            MyBase.AddObject("ZALMETEC_VINCULCAB", zalmeTec_VINCULCAB)
        End Sub
        
        ''' <summary>
        ''' Deprecated Method for adding a new object to the ZALMETEC_VINCULTIP EntitySet. Consider using the .Add method of the associated ObjectSet(Of T) property instead.
        ''' </summary>
        Public Sub AddToZALMETEC_VINCULTIP(ByVal zalmeTec_VINCULTIP As ZALMETEC_VINCULTIP)
            MyBase.AddObject("ZALMETEC_VINCULTIP", zalmeTec_VINCULTIP)
        End Sub
        
        ''' <summary>
        ''' Deprecated Method for adding a new object to the ZALMETEC_GRIDCAMPOS EntitySet. Consider using the .Add method of the associated ObjectSet(Of T) property instead.
        ''' </summary>
        Public Sub AddToZALMETEC_GRIDCAMPOS(ByVal zalmeTec_GRIDCAMPOS As ZALMETEC_GRIDCAMPOS)
            MyBase.AddObject("ZALMETEC_GRIDCAMPOS", zalmeTec_GRIDCAMPOS)
        End Sub
        
        ''' <summary>
        ''' Deprecated Method for adding a new object to the ZALMETEC_GRIDOPCIONES EntitySet. Consider using the .Add method of the associated ObjectSet(Of T) property instead.
        ''' </summary>
        Public Sub AddToZALMETEC_GRIDOPCIONES(ByVal zalmeTec_GRIDOPCIONES As ZALMETEC_GRIDOPCIONES)
            MyBase.AddObject("ZALMETEC_GRIDOPCIONES", zalmeTec_GRIDOPCIONES)
        End Sub
        
        ''' <summary>
        ''' Deprecated Method for adding a new object to the ZALMETEC_CONFIG EntitySet. Consider using the .Add method of the associated ObjectSet(Of T) property instead.
        ''' </summary>
        Public Sub AddToZALMETEC_CONFIG(ByVal zalmeTec_CONFIG As ZALMETEC_CONFIG)
            MyBase.AddObject("ZALMETEC_CONFIG", zalmeTec_CONFIG)
        End Sub
        
        ''' <summary>
        ''' Deprecated Method for adding a new object to the ZALMETEC_GRID EntitySet. Consider using the .Add method of the associated ObjectSet(Of T) property instead.
        ''' </summary>
        Public Sub AddToZALMETEC_GRID(ByVal zalmeTec_GRID As ZALMETEC_GRID)
            MyBase.AddObject("ZALMETEC_GRID", zalmeTec_GRID)
        End Sub
        
        ''' <summary>
        ''' Deprecated Method for adding a new object to the ZALMETEC_GRIDEXCEPCIONES EntitySet. Consider using the .Add method of the associated ObjectSet(Of T) property instead.
        ''' </summary>
        Public Sub AddToZALMETEC_GRIDEXCEPCIONES(ByVal zalmeTec_GRIDEXCEPCIONES As ZALMETEC_GRIDEXCEPCIONES)
            MyBase.AddObject("ZALMETEC_GRIDEXCEPCIONES", zalmeTec_GRIDEXCEPCIONES)
        End Sub
        
        ''' <summary>
        ''' Deprecated Method for adding a new object to the ZALMETEC_VINCULDET EntitySet. Consider using the .Add method of the associated ObjectSet(Of T) property instead.
        ''' </summary>
        Public Sub AddToZALMETEC_VINCULDET(ByVal zalmeTec_VINCULDET As ZALMETEC_VINCULDET)
            MyBase.AddObject("ZALMETEC_VINCULDET", zalmeTec_VINCULDET)
        End Sub
        
        #End Region
        
    End Class
    
    #End Region
    
    #Region "Entities"
    
    '''<summary>
    ''' No Metadata Documentation available.
    '''</summary>
    <EdmEntityTypeAttribute(NamespaceName:="WeltaRex.v10ZalmetecModel", Name:="ZALMETEC_CONFIG")>  _
    <Serializable()>  _
    <DataContractAttribute(IsReference:=true)>  _
    Partial Public Class ZALMETEC_CONFIG
        Inherits EntityObject
		Implements WeltaRex.Base.IModelBase
        
        #Region "Factory Method"
        
        '''<summary>
        ''' Create a new ZALMETEC_CONFIG object.
        '''</summary>
        '''<param name="zalmeTec_IDCONFIG">Initial value of the ZALMETEC_IDCONFIG property.</param>
        Public Shared Function CreateZALMETEC_CONFIG(ByVal zalmeTec_IDCONFIG As String) As ZALMETEC_CONFIG
            ' Only the key is set; all nullable columns start as Nothing until assigned.
            Dim zalmeTec_CONFIG As ZALMETEC_CONFIG = New ZALMETEC_CONFIG()
            zalmeTec_CONFIG.ZALMETEC_IDCONFIG = zalmeTec_IDCONFIG
            Return zalmeTec_CONFIG
        End Function
        
        #End Region
        
        #Region "Primitive Properties"
        
        '''<summary>
        ''' No Metadata Documentation available.
        '''</summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
         DataMemberAttribute()>  _
        Public Property ZALMETEC_DESCCONFIG() As String
            Get
                Return Me._ZALMETEC_DESCCONFIG
            End Get
            Set
                ' The Changing/Changed pair lets the context record the edit; writing the backing
                ' field directly would leave the entity unmodified and the value unsaved.
                Me.ReportPropertyChanging("ZALMETEC_DESCCONFIG")
                ' True allows Nothing, matching IsNullable:=true in the attribute above.
                Me._ZALMETEC_DESCCONFIG = StructuralObject.SetValidValue(value, true, "ZALMETEC_DESCCONFIG")
                Me.ReportPropertyChanged("ZALMETEC_DESCCONFIG")
            End Set
        End Property
        Private _ZALMETEC_DESCCONFIG As String
        
        '''<summary>
        ''' No Metadata Documentation available.
        '''</summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
         DataMemberAttribute()>  _
        Public Property ZALMETEC_IDCONFIG() As String
            Get
                Return Me._ZALMETEC_IDCONFIG
            End Get
            Set
                ' Nothing and "" compare equal with VB's <>, so assigning "" to a key that is
                ' still Nothing skips the setter and leaves the key as Nothing. Assigning an equal
                ' value never raises change events.
                If (Not String.Equals(Me._ZALMETEC_IDCONFIG, value)) Then
                    ' On an entity already attached to a context, changing the key throws here,
                    ' because Entity Framework keys are fixed once tracked.
                    Me.ReportPropertyChanging("ZALMETEC_IDCONFIG")
                    ' False makes Nothing throw a ConstraintException, since the key column is not
                    ' nullable.
                    Me._ZALMETEC_IDCONFIG = StructuralObject.SetValidValue(value, false, "ZALMETEC_IDCONFIG")
                    Me.ReportPropertyChanged("ZALMETEC_IDCONFIG")
                End If
            End Set
        End Property
        Private _ZALMETEC_IDCONFIG As String
        
        '''<summary>
        ''' No Metadata Documentation available.
        '''</summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
         DataMemberAttribute()>  _
        Public Property ZALMETEC_EXPLICACIONLINEA() As String
            Get
                Return Me._ZALMETEC_EXPLICACIONLINEA
            End Get
            Set
                Me.ReportPropertyChanging("ZALMETEC_EXPLICACIONLINEA")
                Me._ZALMETEC_EXPLICACIONLINEA = StructuralObject.SetValidValue(value, true, "ZALMETEC_EXPLICACIONLINEA")
                Me.ReportPropertyChanged("ZALMETEC_EXPLICACIONLINEA")
            End Set
        End Property
        Private _ZALMETEC_EXPLICACIONLINEA As String
        
        '''<summary>
        ''' No Metadata Documentation available.
        '''</summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
         DataMemberAttribute()>  _
        Public Property ZALMETEC_MODULO() As String
            Get
                Return Me._ZALMETEC_MODULO
            End Get
            Set
                Me.ReportPropertyChanging("ZALMETEC_MODULO")
                Me._ZALMETEC_MODULO = StructuralObject.SetValidValue(value, true, "ZALMETEC_MODULO")
                Me.ReportPropertyChanged("ZALMETEC_MODULO")
            End Set
        End Property
        Private _ZALMETEC_MODULO As String
        
        '''<summary>
        ''' No Metadata Documentation available.
        '''</summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
         DataMemberAttribute()>  _
        Public Property ZALMETEC_PORDEFECTO() As String
            Get
                Return Me._ZALMETEC_PORDEFECTO
            End Get
            Set
                Me.ReportPropertyChanging("ZALMETEC_PORDEFECTO")
                Me._ZALMETEC_PORDEFECTO = StructuralObject.SetValidValue(value, true, "ZALMETEC_PORDEFECTO")
                Me.ReportPropertyChanged("ZALMETEC_PORDEFECTO")
            End Set
        End Property
        Private _ZALMETEC_PORDEFECTO As String

        ''' <summary>
        ''' Exposes the key to IModelBase; the setter is empty, so assigning Code has no effect and
        ''' the key must be changed through ZALMETEC_IDCONFIG.
        ''' </summary>
        Public Property Code As String Implements WeltaRex.Base.IModelBase.Code
            Get
                ' Extensions.IsNew reads this value, so the entity counts as new while its key is
                ' blank or only spaces.
                Return Me.ZALMETEC_IDCONFIG
            End Get
            Set(ByVal value As String)

            End Set
        End Property
        #End Region
        
    End Class
    
    #End Region
    
End Namespace
