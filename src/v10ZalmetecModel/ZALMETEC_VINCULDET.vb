' Defines the linked-document detail entity for the Entity Framework object context, keyed by the
' integer ZALMETEC_ID. Setters report each change for change tracking. The required text columns
' ZALMETEC_CLAVE, ZALMETEC_MANTENIMIENTO and ZALMETEC_TIPOARCHIVO reject Nothing, and the other
' columns accept it. Code turns the integer key into text and back so cBaseService can save this
' type, and five extra auto-properties carry values that are not mapped to columns.
Imports System.Data.Entity.Core.Objects.DataClasses
Imports System.Runtime.Serialization

Namespace v10ZalmetecModel
    ''' <summary>
    ''' Detail row for a linked document, keyed by the integer ZALMETEC_ID. ZALMETEC_MANTENIMIENTO
    ''' here is a required plain column, not part of the key.
    ''' </summary>
    <EdmEntityType(NamespaceName:="WeltaRex.v10ZalmetecModel", Name:="ZALMETEC_VINCULDET")> _
    <DataContract(IsReference:=True)> _
    <Serializable()> _
    Public Class ZALMETEC_VINCULDET
        Inherits EntityObject
        Implements WeltaRex.Base.IModelBase
#Region "Primitive Properties"
        ''' <summary>
        ''' Required: a Nothing value throws a ConstraintException from SetValidValue.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=False)> _
        <DataMember()> _
        Public Property ZALMETEC_CLAVE() As String
            Get
                Return _ZALMETEC_CLAVE
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_CLAVE")
                _ZALMETEC_CLAVE = StructuralObject.SetValidValue(value, False, "ZALMETEC_CLAVE")
                ReportPropertyChanged("ZALMETEC_CLAVE")
            End Set
        End Property
        Private _ZALMETEC_CLAVE As String

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True)> _
        <DataMember()> _
        Public Property ZALMETEC_DESCRIPCION() As String
            Get
                Return _ZALMETEC_DESCRIPCION
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_DESCRIPCION")
                _ZALMETEC_DESCRIPCION = StructuralObject.SetValidValue(value, True, "ZALMETEC_DESCRIPCION")
                ReportPropertyChanged("ZALMETEC_DESCRIPCION")
            End Set
        End Property
        Private _ZALMETEC_DESCRIPCION As String

        <EdmScalarProperty(EntityKeyProperty:=True, IsNullable:=False)> _
        <DataMember()> _
        Public Property ZALMETEC_ID() As Integer
            Get
                Return _ZALMETEC_ID
            End Get
            Set(ByVal value As Integer)
                ' A new object already holds 0, so assigning 0 reports no change. The key of an
                ' entity the context tracks cannot be changed.
                If _ZALMETEC_ID <> value Then
                    ReportPropertyChanging("ZALMETEC_ID")
                    _ZALMETEC_ID = StructuralObject.SetValidValue(value, "ZALMETEC_ID")
                    ReportPropertyChanged("ZALMETEC_ID")
                End If
            End Set
        End Property
        Private _ZALMETEC_ID As Integer

        ''' <summary>
        ''' Required, but not part of the key, so the key does not stop several rows sharing one
        ''' value here.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=False)> _
        <DataMember()> _
        Public Property ZALMETEC_MANTENIMIENTO() As String
            Get
                Return _ZALMETEC_MANTENIMIENTO
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_MANTENIMIENTO")
                _ZALMETEC_MANTENIMIENTO = StructuralObject.SetValidValue(value, False, "ZALMETEC_MANTENIMIENTO")
                ReportPropertyChanged("ZALMETEC_MANTENIMIENTO")
            End Set
        End Property
        Private _ZALMETEC_MANTENIMIENTO As String

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True)> _
        <DataMember()> _
        Public Property ZALMETEC_NOMBREARCHIVO() As String
            Get
                Return _ZALMETEC_NOMBREARCHIVO
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_NOMBREARCHIVO")
                _ZALMETEC_NOMBREARCHIVO = StructuralObject.SetValidValue(value, True, "ZALMETEC_NOMBREARCHIVO")
                ReportPropertyChanged("ZALMETEC_NOMBREARCHIVO")
            End Set
        End Property
        Private _ZALMETEC_NOMBREARCHIVO As String

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=False)> _
        <DataMember()> _
        Public Property ZALMETEC_TIPOARCHIVO() As String
            Get
                Return _ZALMETEC_TIPOARCHIVO
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_TIPOARCHIVO")
                _ZALMETEC_TIPOARCHIVO = StructuralObject.SetValidValue(value, False, "ZALMETEC_TIPOARCHIVO")
                ReportPropertyChanged("ZALMETEC_TIPOARCHIVO")
            End Set
        End Property
        Private _ZALMETEC_TIPOARCHIVO As String

        ''' <summary>
        ''' The Nullable(Of Date) overload of SetValidValue passes the value through, so Nothing
        ''' means no date is stored.
        ''' </summary>
        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True)> _
        <DataMember()> _
        Public Property ZALMETEC_FECHAALTA() As System.Nullable(Of Date)
            Get
                Return _ZALMETEC_FECHAALTA
            End Get
            Set(ByVal value As System.Nullable(Of Date))
                ReportPropertyChanging("ZALMETEC_FECHAALTA")
                _ZALMETEC_FECHAALTA = StructuralObject.SetValidValue(value, "ZALMETEC_FECHAALTA")
                ReportPropertyChanged("ZALMETEC_FECHAALTA")
            End Set
        End Property
        Private _ZALMETEC_FECHAALTA As System.Nullable(Of Date)

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True)> _
        <DataMember()> _
        Public Property ZALMETEC_USER() As String
            Get
                Return _ZALMETEC_USER
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_USER")
                _ZALMETEC_USER = StructuralObject.SetValidValue(value, True, "ZALMETEC_USER")
                ReportPropertyChanged("ZALMETEC_USER")
            End Set
        End Property
        Private _ZALMETEC_USER As String

        <EdmScalarProperty(EntityKeyProperty:=False, IsNullable:=True)> _
        <DataMember()> _
        Public Property ZALMETEC_ONLINE() As String
            Get
                Return _ZALMETEC_ONLINE
            End Get
            Set(ByVal value As String)
                ReportPropertyChanging("ZALMETEC_ONLINE")
                _ZALMETEC_ONLINE = StructuralObject.SetValidValue(value, True, "ZALMETEC_ONLINE")
                ReportPropertyChanged("ZALMETEC_ONLINE")
            End Set
        End Property
        Private _ZALMETEC_ONLINE As String
#End Region

#Region "Factory Method"

        ''' <summary>
        ''' Create a new ZALMETEC_VINCULDET object.
        ''' </summary>
        ''' <param name="zalmeTec_CLAVE">Initial value of the ZALMETEC_CLAVE property.</param>
        ''' <param name="zalmeTec_ID">Initial value of the ZALMETEC_ID property.</param>
        ''' <param name="zalmeTec_MANTENIMIENTO">Initial value of the ZALMETEC_MANTENIMIENTO property.</param>
        ''' <param name="zalmeTec_TIPOARCHIVO">Initial value of the ZALMETEC_TIPOARCHIVO property.</param>
        Public Shared Function CreateZALMETEC_VINCULDET(zalmeTec_CLAVE As String, zalmeTec_ID As Integer, zalmeTec_MANTENIMIENTO As String, zalmeTec_TIPOARCHIVO As String) As ZALMETEC_VINCULDET
            ' The optional columns stay Nothing. A Nothing for any of the three text arguments
            ' throws in its setter, and an ID of 0 leaves the key at its default without a change
            ' report.
            Dim zalmeTec_VINCULDET As New ZALMETEC_VINCULDET()
            zalmeTec_VINCULDET.ZALMETEC_CLAVE = zalmeTec_CLAVE
            zalmeTec_VINCULDET.ZALMETEC_ID = zalmeTec_ID
            zalmeTec_VINCULDET.ZALMETEC_MANTENIMIENTO = zalmeTec_MANTENIMIENTO
            zalmeTec_VINCULDET.ZALMETEC_TIPOARCHIVO = zalmeTec_TIPOARCHIVO
            Return zalmeTec_VINCULDET
        End Function

#End Region

        Public Property Code As String Implements WeltaRex.Base.IModelBase.Code
            Get
                ' CStr gives the plain decimal text of the key; for example, 42 reads "42" and -7
                ' reads "-7".
                Return CStr(ZALMETEC_ID)
            End Get
            Set(value As String)
                ' CInt rounds decimal text to the nearest whole number, with ties going to the
                ' even number, so "7.6" gives 8 and "2.5" gives 2. A Nothing string becomes 0, ""
                ' or non-numeric text throws an InvalidCastException, and values beyond the
                ' Integer range throw an OverflowException.
                ZALMETEC_ID = CInt(value)
            End Set
        End Property

        ''' <summary>
        ''' These five auto-properties have no EdmScalarProperty or DataMember attribute. So they
        ''' are not entity columns, the context does not track them, and data-contract serialization
        ''' leaves them out; they live only on this object.
        ''' </summary>
        Public Property NombreAcortado As String
        Public Property VisibleOnline As Boolean
        Public Property TIPO As String
        Public Property TIPOHIJO As String
        Public Property IDENTA3ERP As String
    End Class
End Namespace
