Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions


<Table(Name:="dbo.ZALMETEC_REPORTSPARAMETROS")>  _
Public Class ZALMETEC_REPORTSPARAMETRO
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _ZALMETEC_IDREPORT As Integer
    
    Private _ZALMETEC_IDREPORTPARAMETROS As Integer
    
    Private _ZALMETEC_NOMPARAMETRO As String
    
    Private _ZALMETEC_NUMPARAMETRO As Integer
    
    Private _ZALMETEC_VALORPARAMETRO As String
    
    Private _ZALMETEC_REPORT As EntityRef(Of ZALMETEC_REPORT)
    
    Public Sub New()
        MyBase.New
        Me._ZALMETEC_REPORT = CType(Nothing,EntityRef(Of ZALMETEC_REPORT))
    End Sub
    
    <Column(Storage:="_ZALMETEC_IDREPORT", DbType:="Int NOT NULL")>  _
    Public Property ZALMETEC_IDREPORT() As Integer
        Get
            Return Me._ZALMETEC_IDREPORT
        End Get
        Set
            If ((Me._ZALMETEC_IDREPORT = value)  _
                        = false) Then
                If Me._ZALMETEC_REPORT.HasLoadedOrAssignedValue Then
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException
                End If
                Me.SendPropertyChanging
                Me._ZALMETEC_IDREPORT = value
                Me.SendPropertyChanged("ZALMETEC_IDREPORT")
            End If
        End Set
    End Property
    
    <Column(Storage:="_ZALMETEC_IDREPORTPARAMETROS", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property ZALMETEC_IDREPORTPARAMETROS() As Integer
        Get
            Return Me._ZALMETEC_IDREPORTPARAMETROS
        End Get
        Set
            If ((Me._ZALMETEC_IDREPORTPARAMETROS = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_IDREPORTPARAMETROS = value
                Me.SendPropertyChanged("ZALMETEC_IDREPORTPARAMETROS")
            End If
        End Set
    End Property
    
    <Column(Storage:="_ZALMETEC_NOMPARAMETRO", DbType:="VarChar(50)")>  _
    Public Property ZALMETEC_NOMPARAMETRO() As String
        Get
            Return Me._ZALMETEC_NOMPARAMETRO
        End Get
        Set
            If (String.Equals(Me._ZALMETEC_NOMPARAMETRO, value) = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_NOMPARAMETRO = value
                Me.SendPropertyChanged("ZALMETEC_NOMPARAMETRO")
            End If
        End Set
    End Property
    
    <Column(Storage:="_ZALMETEC_NUMPARAMETRO", DbType:="Int NOT NULL")>  _
    Public Property ZALMETEC_NUMPARAMETRO() As Integer
        Get
            Return Me._ZALMETEC_NUMPARAMETRO
        End Get
        Set
            If ((Me._ZALMETEC_NUMPARAMETRO = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_NUMPARAMETRO = value
                Me.SendPropertyChanged("ZALMETEC_NUMPARAMETRO")
            End If
        End Set
    End Property
    
    <Column(Storage:="_ZALMETEC_VALORPARAMETRO", DbType:="VarChar(50)")>  _
    Public Property ZALMETEC_VALORPARAMETRO() As String
        Get
            Return Me._ZALMETEC_VALORPARAMETRO
        End Get
        Set
            If (String.Equals(Me._ZALMETEC_VALORPARAMETRO, value) = false) Then
                Me.SendPropertyChanging
                Me._ZALMETEC_VALORPARAMETRO = value
                Me.SendPropertyChanged("ZALMETEC_VALORPARAMETRO")
            End If
        End Set
    End Property
    
    <Association(Name:="ZALMETEC_REPORT_ZALMETEC_REPORTSPARAMETRO", Storage:="_ZALMETEC_REPORT", ThisKey:="ZALMETEC_IDREPORT", OtherKey:="ZALMETEC_IDREPORT", IsForeignKey:=true)>  _
    Public Property ZALMETEC_REPORT() As ZALMETEC_REPORT
        Get
            Return Me._ZALMETEC_REPORT.Entity
        End Get
        Set
            Dim previousValue As ZALMETEC_REPORT = Me._ZALMETEC_REPORT.Entity
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._ZALMETEC_REPORT.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    Me._ZALMETEC_REPORT.Entity = Nothing
                    previousValue.ZALMETEC_REPORTSPARAMETROs.Remove(Me)
                End If
                Me._ZALMETEC_REPORT.Entity = value
                If ((value Is Nothing)  _
                            = false) Then
                    value.ZALMETEC_REPORTSPARAMETROs.Add(Me)
                    Me._ZALMETEC_IDREPORT = value.ZALMETEC_IDREPORT
                Else
                    Me._ZALMETEC_IDREPORT = CType(Nothing,Integer)
                End If
                Me.SendPropertyChanged("ZALMETEC_REPORT")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
End Class
