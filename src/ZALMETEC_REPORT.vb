' Maps two database tables to classes through LINQ to SQL: a DataContext exposes them as queryable
' tables, and ZALMETEC_REPORT holds one row of dbo.ZALMETEC_REPORTS. Each mapped setter compares
' the new value with the old one and, only when they differ, raises PropertyChanging, stores the
' value and raises PropertyChanged. This lets the context track edits. Each report also owns an
' EntitySet of parameter rows, joined on ZALMETEC_IDREPORT. Its attach and detach callbacks set or
' clear the child's back reference whenever a row is added to or removed from the set.
#Region "Option Strict"
Option Strict Off
#End Region

#Region "Option Explicit"
Option Explicit On
#End Region

Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions


''' <summary>
''' Context over the database named in the attribute; callers construct it with a connection and
''' query through the two table properties.
''' </summary>
<System.Data.Linq.Mapping.DatabaseAttribute(Name:="v9HometoHome")>  _
Public Class ReportClassesDataContext
	Inherits System.Data.Linq.DataContext
	
	''' <summary>
	''' Built once from the mapping attributes and shared by every instance of this context that
	''' does not pass its own mapping source.
	''' </summary>
	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New AttributeMappingSource()
	
  #Region "Extensibility Method Definitions"
  Partial Private Sub OnCreated()
  End Sub
  #End Region

    ''' <summary>
    ''' Takes its connection string from the application settings instead of from the caller.
    ''' </summary>
    Public Sub New()
        MyBase.New(Global.WeltaRex.My.MySettings.Default.v9HometoHomeConnectionString, mappingSource)
        OnCreated
    End Sub

    ''' <summary>
    ''' The overload the report form uses, passing its stored connection string.
    ''' </summary>
    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub

    Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub

    ''' <summary>
    ''' Queries over this table, such as the form's lookup by id, are turned into SQL against
    ''' dbo.ZALMETEC_REPORTS.
    ''' </summary>
    Public ReadOnly Property ZALMETEC_REPORTs() As System.Data.Linq.Table(Of ZALMETEC_REPORT)
        Get
            Return Me.GetTable(Of ZALMETEC_REPORT)
        End Get
    End Property

    ''' <summary>
    ''' Gives direct access to the parameter table; the form instead reaches parameter rows through
    ''' each report's association.
    ''' </summary>
    Public ReadOnly Property ZALMETEC_REPORTSPARAMETROs() As System.Data.Linq.Table(Of ZALMETEC_REPORTSPARAMETRO)
        Get
            Return Me.GetTable(Of ZALMETEC_REPORTSPARAMETRO)
        End Get
    End Property
End Class

''' <summary>
''' Each instance stands for one row of dbo.ZALMETEC_REPORTS; the attributes on the properties give
''' the column mapping.
''' </summary>
<Table(Name:="dbo.ZALMETEC_REPORTS")>  _
Public Class ZALMETEC_REPORT
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	''' <summary>
	''' One shared argument with an empty property name is reused for every PropertyChanging event,
	''' so no object is allocated per set.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _ZALMETEC_AMBITO As String
	
	Private _ZALMETEC_CATEGORIA As String
	
	Private _ZALMETEC_DESCREPORT As String
	
	''' <summary>
	''' Primary key; it is both the value the form filters on and this side's key in the parameter
	''' association.
	''' </summary>
	Private _ZALMETEC_IDREPORT As Integer

    ''' <summary>
    ''' The form treats this as a switch: when it is 0 the parameter rows are ignored, whatever the
    ''' set holds.
    ''' </summary>
    Private _ZALMETEC_NUMPARAMETROS As Integer

    Private _ZALMETEC_REPORTSERVER As String

    Private _ZALMETEC_REPORTURL As String

    ''' <summary>
    ''' Mapped as not nullable, yet the form still treats Nothing as a request to show the parameter
    ''' prompts.
    ''' </summary>
    Private _ZALMETEC_MOSTRARPARAMETROS As String
	
	''' <summary>
	''' Backing set for the parameter rows; it is created in the constructor and keeps that same
	''' object for the entity's life.
	''' </summary>
	Private _ZALMETEC_REPORTSPARAMETROs As EntitySet(Of ZALMETEC_REPORTSPARAMETRO)
	
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Public Sub New()
        MyBase.New
        ' The callbacks run on every add and remove, so each child's back reference always follows
        ' its membership in this set.
        Me._ZALMETEC_REPORTSPARAMETROs = New EntitySet(Of ZALMETEC_REPORTSPARAMETRO)(AddressOf Me.attach_ZALMETEC_REPORTSPARAMETROs, AddressOf Me.detach_ZALMETEC_REPORTSPARAMETROs)
        OnCreated
    End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZALMETEC_AMBITO", DbType:="VarChar(50)")>  _
    Public Property ZALMETEC_AMBITO() As String
        Get
            Return Me._ZALMETEC_AMBITO
        End Get
        Set
            ' The shared String.Equals treats two Nothing values as equal, so setting Nothing over
            ' Nothing raises no events.
            If (String.Equals(Me._ZALMETEC_AMBITO, value) = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_AMBITO = value
                Me.SendPropertyChanged("ZALMETEC_AMBITO")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZALMETEC_CATEGORIA", DbType:="VarChar(50)")>
    Public Property ZALMETEC_CATEGORIA() As String
        Get
            Return Me._ZALMETEC_CATEGORIA
        End Get
        Set
            If (String.Equals(Me._ZALMETEC_CATEGORIA, value) = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_CATEGORIA = value
                Me.SendPropertyChanged("ZALMETEC_CATEGORIA")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZALMETEC_DESCREPORT", DbType:="VarChar(50)")>
    Public Property ZALMETEC_DESCREPORT() As String
        Get
            Return Me._ZALMETEC_DESCREPORT
        End Get
        Set
            If (String.Equals(Me._ZALMETEC_DESCREPORT, value) = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_DESCREPORT = value
                Me.SendPropertyChanged("ZALMETEC_DESCREPORT")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZALMETEC_IDREPORT", DbType:="Int NOT NULL", IsPrimaryKey:=true)>
    Public Property ZALMETEC_IDREPORT() As Integer
        Get
            Return Me._ZALMETEC_IDREPORT
        End Get
        Set
            ' Integer values are compared directly; setting the same key again raises no events.
            If ((Me._ZALMETEC_IDREPORT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_IDREPORT = value
                Me.SendPropertyChanged("ZALMETEC_IDREPORT")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZALMETEC_NUMPARAMETROS", DbType:="Int NOT NULL")>
    Public Property ZALMETEC_NUMPARAMETROS() As Integer
        Get
            Return Me._ZALMETEC_NUMPARAMETROS
        End Get
        Set
            ' Same guard as the other setters: events are raised only when the count actually
            ' changes.
            If ((Me._ZALMETEC_NUMPARAMETROS = value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_NUMPARAMETROS = value
                Me.SendPropertyChanged("ZALMETEC_NUMPARAMETROS")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZALMETEC_REPORTSERVER", DbType:="VarChar(500)")>
    Public Property ZALMETEC_REPORTSERVER() As String
        Get
            Return Me._ZALMETEC_REPORTSERVER
        End Get
        Set
            If (String.Equals(Me._ZALMETEC_REPORTSERVER, value) = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_REPORTSERVER = value
                Me.SendPropertyChanged("ZALMETEC_REPORTSERVER")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZALMETEC_REPORTURL", DbType:="VarChar(500)")>
    Public Property ZALMETEC_REPORTURL() As String
        Get
            Return Me._ZALMETEC_REPORTURL
        End Get
        Set
            If (String.Equals(Me._ZALMETEC_REPORTURL, value) = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_REPORTURL = value
                Me.SendPropertyChanged("ZALMETEC_REPORTURL")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CanBeNull False tells the mapping that this column never holds NULL.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZALMETEC_MOSTRARPARAMETROS", DbType:="VarChar(2) NOT NULL", CanBeNull:=False)>
    Public Property ZALMETEC_MOSTRARPARAMETROS() As String
        Get
            Return Me._ZALMETEC_MOSTRARPARAMETROS
        End Get
        Set
            If (String.Equals(Me._ZALMETEC_MOSTRARPARAMETROS, value) = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_MOSTRARPARAMETROS = value
                Me.SendPropertyChanged("ZALMETEC_MOSTRARPARAMETROS")
            End If
        End Set
    End Property
	
	''' <summary>
	''' Holds the parameter rows whose ZALMETEC_IDREPORT equals this report's. They are loaded from
	''' the database when first enumerated on an attached entity.
	''' </summary>
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="ZALMETEC_REPORT_ZALMETEC_REPORTSPARAMETRO", Storage:="_ZALMETEC_REPORTSPARAMETROs", ThisKey:="ZALMETEC_IDREPORT", OtherKey:="ZALMETEC_IDREPORT")>  _
	Public Property ZALMETEC_REPORTSPARAMETROs() As EntitySet(Of ZALMETEC_REPORTSPARAMETRO)
		Get
			' Returns the live set, so callers that add or remove items go through the attach and
			' detach callbacks.
			Return Me._ZALMETEC_REPORTSPARAMETROs
		End Get
		Set
			' Assign replaces the contents of the existing set instead of swapping the object, so
			' the callbacks stay wired to it.
			Me._ZALMETEC_REPORTSPARAMETROs.Assign(value)
		End Set
	End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	#Region "Extensibility Method Definitions"
	Partial Private Sub OnLoaded()
    End Sub
	
	Partial Private Sub OnValidate(ByVal action As System.Data.Linq.ChangeAction)
    End Sub
	
	Partial Private Sub OnCreated()
    End Sub
	
	Partial Private Sub OnZALMETEC_AMBITOChanging(ByVal value As String)
    End Sub
	
	Partial Private Sub OnZALMETEC_AMBITOChanged()
    End Sub
	
	Partial Private Sub OnZALMETEC_CATEGORIAChanging(ByVal value As String)
    End Sub
	
	Partial Private Sub OnZALMETEC_CATEGORIAChanged()
    End Sub
	
	Partial Private Sub OnZALMETEC_DESCREPORTChanging(ByVal value As String)
    End Sub
	
	Partial Private Sub OnZALMETEC_DESCREPORTChanged()
    End Sub
	
	Partial Private Sub OnZALMETEC_IDREPORTChanging(ByVal value As Integer)
    End Sub
	
	Partial Private Sub OnZALMETEC_IDREPORTChanged()
    End Sub
	
	Partial Private Sub OnZALMETEC_NUMPARAMETROSChanging(ByVal value As Integer)
    End Sub
	
	Partial Private Sub OnZALMETEC_NUMPARAMETROSChanged()
    End Sub
	
	Partial Private Sub OnZALMETEC_REPORTSERVERChanging(ByVal value As String)
    End Sub
	
	Partial Private Sub OnZALMETEC_REPORTSERVERChanged()
    End Sub
	
	Partial Private Sub OnZALMETEC_REPORTURLChanging(ByVal value As String)
    End Sub
	
	Partial Private Sub OnZALMETEC_REPORTURLChanged()
    End Sub
	#End Region
	
    ''' <summary>
    ''' PropertyChangingEvent is the backing field Visual Basic creates for the event; it is Nothing
    ''' when no handler is subscribed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' A new argument carrying the property name is built for each change, but only when a handler
    ''' is listening.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Me.PropertyChangedEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Change notification is raised before the child's ZALMETEC_REPORT is pointed at this report,
    ''' so listeners see the change coming.
    ''' </summary>
    Private Sub attach_ZALMETEC_REPORTSPARAMETROs(ByVal entity As ZALMETEC_REPORTSPARAMETRO)
        Me.SendPropertyChanging
        entity.ZALMETEC_REPORT = Me
    End Sub

    ''' <summary>
    ''' Clears the child's ZALMETEC_REPORT after notifying listeners, so a removed row no longer
    ''' refers back to this report.
    ''' </summary>
    Private Sub detach_ZALMETEC_REPORTSPARAMETROs(ByVal entity As ZALMETEC_REPORTSPARAMETRO)
        Me.SendPropertyChanging
        entity.ZALMETEC_REPORT = Nothing
    End Sub
End Class
