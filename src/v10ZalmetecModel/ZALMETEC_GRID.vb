' Holds one grid configuration row as an Entity Framework EntityObject. Each scalar column is a
' public property over a private backing field. Every setter wraps the assignment between
' ReportPropertyChanging and ReportPropertyChanged, so an attached object context can record the
' old value first and the modification afterwards. StructuralObject.SetValidValue sits between
' those two calls and applies the nullability stated in each EdmScalarPropertyAttribute, so a
' required column refuses Nothing at the moment it is assigned. CreateZALMETEC_GRID fills every
' required column through those same setters. The two collection properties keep no fields of
' their own and resolve through the RelationshipManager by relationship name, while Code lets code
' written against IModelBase read the key.
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Core.Objects.DataClasses
Imports System.Data.SqlTypes
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace v10ZalmetecModel
''' <summary>
''' Entity Framework entity for one configurable list screen, keyed only by ZALMETEC_CODGRID. Field
''' rows and option rows hang off that key through the two navigation collections. IsReference on
''' the data contract keeps one grid object shared between itself and those related rows when they
''' are serialized together, rather than repeating it for each row.
''' </summary>
<EdmEntityTypeAttribute(NamespaceName:="WeltaRex.v10ZalmetecModel", Name:="ZALMETEC_GRID")> _
<Serializable()> _
<DataContractAttribute(IsReference:=True)> _
Public Class ZALMETEC_GRID
    Inherits EntityObject
    Implements WeltaRex.Base.IModelBase

#Region "Factory Method"

    ''' <summary>
    ''' Create a new ZALMETEC_GRID object.
    ''' </summary>
    ''' <param name="zalmeTec_CODGRID">Initial value of the ZALMETEC_CODGRID property.</param>
    ''' <param name="zalmeTec_NOMGRID">Initial value of the ZALMETEC_NOMGRID property.</param>
    ''' <param name="zalmeTec_TABLA">Initial value of the ZALMETEC_TABLA property.</param>
    ''' <param name="zalmeTec_SELPROVEEDOR">Initial value of the ZALMETEC_SELPROVEEDOR property.</param>
    ''' <param name="zalmeTec_SHOWEXPANDED">Initial value of the ZALMETEC_SHOWEXPANDED property.</param>
    ''' <param name="zalmeTec_MOVREFERENCIAALBC">Initial value of the ZALMETEC_MOVREFERENCIAALBC property.</param>
    ''' <param name="zalmeTec_MOVREFERENCIAALBV">Initial value of the ZALMETEC_MOVREFERENCIAALBV property.</param>
    ''' <param name="zalmeTec_MOVREFERENCIAFACC">Initial value of the ZALMETEC_MOVREFERENCIAFACC property.</param>
    ''' <param name="zalmeTec_MOVREFERENCIAFACV">Initial value of the ZALMETEC_MOVREFERENCIAFACV property.</param>
    ''' <param name="zalmeTec_MOVREFERENCIAPEDC">Initial value of the ZALMETEC_MOVREFERENCIAPEDC property.</param>
    ''' <param name="zalmeTec_MOVREFERENCIAPEDV">Initial value of the ZALMETEC_MOVREFERENCIAPEDV property.</param>
    ''' <param name="zalmeTec_MOVSERIEALBC">Initial value of the ZALMETEC_MOVSERIEALBC property.</param>
    ''' <param name="zalmeTec_MOVSERIEALBV">Initial value of the ZALMETEC_MOVSERIEALBV property.</param>
    ''' <param name="zalmeTec_MOVSERIEFACC">Initial value of the ZALMETEC_MOVSERIEFACC property.</param>
    ''' <param name="zalmeTec_MOVSERIEFACV">Initial value of the ZALMETEC_MOVSERIEFACV property.</param>
    ''' <param name="zalmeTec_MOVSERIEPEDC">Initial value of the ZALMETEC_MOVSERIEPEDC property.</param>
    ''' <param name="zalmeTec_MOVSERIEPÊDV">Initial value of the ZALMETEC_MOVSERIEPÊDV property.</param>
    ''' <param name="zalmeTec_SELPRECIOCOMPRA">Initial value of the ZALMETEC_SELPRECIOCOMPRA property.</param>
    ''' <param name="zalmeTec_SELABLVEXISTENTE">Initial value of the ZALMETEC_SELABLVEXISTENTE property.</param>
    ''' <param name="zalmeTec_RESERVARALRECIBIR">Initial value of the ZALMETEC_RESERVARALRECIBIR property.</param>
    ''' <param name="zalmeTec_MULTIALM">Initial value of the ZALMETEC_MULTIALM property.</param>
    Public Shared Function CreateZALMETEC_GRID(ByVal zalmeTec_CODGRID As String, ByVal zalmeTec_NOMGRID As String, ByVal zalmeTec_TABLA As String, ByVal zalmeTec_SELPROVEEDOR As String, ByVal zalmeTec_SHOWEXPANDED As String, ByVal zalmeTec_MOVREFERENCIAALBC As String, ByVal zalmeTec_MOVREFERENCIAALBV As String, ByVal zalmeTec_MOVREFERENCIAFACC As String, ByVal zalmeTec_MOVREFERENCIAFACV As String, ByVal zalmeTec_MOVREFERENCIAPEDC As String, ByVal zalmeTec_MOVREFERENCIAPEDV As String, ByVal zalmeTec_MOVSERIEALBC As String, ByVal zalmeTec_MOVSERIEALBV As String, ByVal zalmeTec_MOVSERIEFACC As String, ByVal zalmeTec_MOVSERIEFACV As String, ByVal zalmeTec_MOVSERIEPEDC As String, ByVal zalmeTec_MOVSERIEPÊDV As String, ByVal zalmeTec_SELPRECIOCOMPRA As String, ByVal zalmeTec_SELABLVEXISTENTE As String, ByVal zalmeTec_RESERVARALRECIBIR As String, ByVal zalmeTec_MULTIALM As String) As ZALMETEC_GRID
        ' Starts from the parameterless constructor, so every property is Nothing and no related
        ' rows exist until the assignments below run. The 21 parameters match the 21 scalar
        ' properties declared with IsNullable:=False, one each. The nullable columns, such as
        ' ZALMETEC_CAMPOVISTA1 to 6 or ZALMETEC_ORDENCAB, are not parameters and stay Nothing
        ' until they are set separately.
        Dim grid As New ZALMETEC_GRID()
        ' The key goes through the guarded setter. On a new object the backing field is Nothing,
        ' so passing Nothing here makes String.Equals(Nothing, Nothing) return True and the setter
        ' skips SetValidValue entirely. The grid then comes back with a Nothing key and no
        ' exception. The other 20 required parameters behave differently: each throws at its own
        ' line when given Nothing.
        grid.ZALMETEC_CODGRID = zalmeTec_CODGRID
        ' From here on each assignment runs SetValidValue with isNullable False. The first
        ' required argument that is Nothing throws a ConstraintException and ends the factory. No
        ' partly filled object reaches the caller, because the exception leaves before Return
        ' grid.
        grid.ZALMETEC_NOMGRID = zalmeTec_NOMGRID
        grid.ZALMETEC_TABLA = zalmeTec_TABLA
        ' ZALMETEC_SELPROVEEDOR and ZALMETEC_SHOWEXPANDED are assigned right after the table, in
        ' the same order as the parameter list. All arguments are String, so a swapped pair of
        ' positional arguments still compiles and silently lands in the wrong column.
        grid.ZALMETEC_SELPROVEEDOR = zalmeTec_SELPROVEEDOR
        grid.ZALMETEC_SHOWEXPANDED = zalmeTec_SHOWEXPANDED
        ' The six MOVREFERENCIA arguments and the six MOVSERIE arguments below use the same suffix
        ' order: ALBC, ALBV, FACC, FACV, PEDC, PEDV. Each goes to the property with the same
        ' suffix. Keep that pairing when adding or reordering columns, since nothing at compile
        ' time catches a mismatch between two strings.
        grid.ZALMETEC_MOVREFERENCIAALBC = zalmeTec_MOVREFERENCIAALBC
        grid.ZALMETEC_MOVREFERENCIAALBV = zalmeTec_MOVREFERENCIAALBV
        grid.ZALMETEC_MOVREFERENCIAFACC = zalmeTec_MOVREFERENCIAFACC
        grid.ZALMETEC_MOVREFERENCIAFACV = zalmeTec_MOVREFERENCIAFACV
        grid.ZALMETEC_MOVREFERENCIAPEDC = zalmeTec_MOVREFERENCIAPEDC
        grid.ZALMETEC_MOVREFERENCIAPEDV = zalmeTec_MOVREFERENCIAPEDV
        grid.ZALMETEC_MOVSERIEALBC = zalmeTec_MOVSERIEALBC
        grid.ZALMETEC_MOVSERIEALBV = zalmeTec_MOVSERIEALBV
        grid.ZALMETEC_MOVSERIEFACC = zalmeTec_MOVSERIEFACC
        grid.ZALMETEC_MOVSERIEFACV = zalmeTec_MOVSERIEFACV
        grid.ZALMETEC_MOVSERIEPEDC = zalmeTec_MOVSERIEPEDC
        ' Assigned using the name as declared, ZALMETEC_MOVSERIEPÊDV. Named arguments, reflection
        ' lookups and the strings passed in its setter must match that spelling exactly, letter Ê
        ' included.
        grid.ZALMETEC_MOVSERIEPÊDV = zalmeTec_MOVSERIEPÊDV
        grid.ZALMETEC_SELPRECIOCOMPRA = zalmeTec_SELPRECIOCOMPRA
        grid.ZALMETEC_SELABLVEXISTENTE = zalmeTec_SELABLVEXISTENTE
        grid.ZALMETEC_RESERVARALRECIBIR = zalmeTec_RESERVARALRECIBIR
        ' On a detached new object the change notifications raised by these setters have no
        ' context to record them. Building a grid this way therefore does not schedule anything
        ' for insert; the object still has to be added to a context before saving.
        grid.ZALMETEC_MULTIALM = zalmeTec_MULTIALM
        Return grid
    End Function

#End Region

#Region "Scalar Property"

    ''' <summary>
    ''' LLista de campos correspondientes a la columna de fecha del grid
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_CAMPOFECHA() As String
        Get
            Return _ZALMETEC_CAMPOFECHA
        End Get
        Set(ByVal value As String)
            ' ReportPropertyChanging must run before the field is overwritten so an attached
            ' context can read the original value. If the two lines were swapped, the tracker
            ' would take the new value as the original. This setter does not compare old and new,
            ' so assigning the current value again still raises both notifications.
            ReportPropertyChanging("ZALMETEC_CAMPOFECHA")
            ' IsNullable is True both here and in the attribute above, so Nothing is stored as it
            ' is. SetValidValue checks only the flag passed to it and not the attribute. When a
            ' column's nullability changes, both places must be changed together.
            _ZALMETEC_CAMPOFECHA = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOFECHA")
            ' Raised only after the field holds the new value, so PropertyChanged handlers and the
            ' change tracker read the updated string.
            ReportPropertyChanged("ZALMETEC_CAMPOFECHA")
        End Set
    End Property
    ''' <summary>
    ''' Starts as Nothing. In this class only the setter writes it, so every change to the column
    ''' passes through the two notifications.
    ''' </summary>
    Private _ZALMETEC_CAMPOFECHA As String

    ''' <summary>
    ''' CAMPOVISTA1 to 6, NOMBRE1 to 6, SELECTVISTA1 to 6 and VISTA1 to 6 form four numbered sets of
    ''' six optional strings. All share the same unguarded, nullable setter shape. Nothing in this
    ''' class links the number in one set to the same number in another, so any pairing by index
    ''' depends entirely on the code that reads them.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_CAMPOVISTA1() As String
        Get
            Return _ZALMETEC_CAMPOVISTA1
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_CAMPOVISTA1")
            _ZALMETEC_CAMPOVISTA1 = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOVISTA1")
            ReportPropertyChanged("ZALMETEC_CAMPOVISTA1")
        End Set
    End Property
    Private _ZALMETEC_CAMPOVISTA1 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_CAMPOVISTA2() As String
        Get
            Return _ZALMETEC_CAMPOVISTA2
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_CAMPOVISTA2")
            _ZALMETEC_CAMPOVISTA2 = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOVISTA2")
            ReportPropertyChanged("ZALMETEC_CAMPOVISTA2")
        End Set
    End Property
    Private _ZALMETEC_CAMPOVISTA2 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_CAMPOVISTA3() As String
        Get
            Return _ZALMETEC_CAMPOVISTA3
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_CAMPOVISTA3")
            _ZALMETEC_CAMPOVISTA3 = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOVISTA3")
            ReportPropertyChanged("ZALMETEC_CAMPOVISTA3")
        End Set
    End Property
    Private _ZALMETEC_CAMPOVISTA3 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_CAMPOVISTA4() As String
        Get
            Return _ZALMETEC_CAMPOVISTA4
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_CAMPOVISTA4")
            _ZALMETEC_CAMPOVISTA4 = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOVISTA4")
            ReportPropertyChanged("ZALMETEC_CAMPOVISTA4")
        End Set
    End Property
    Private _ZALMETEC_CAMPOVISTA4 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_CAMPOVISTA5() As String
        Get
            Return _ZALMETEC_CAMPOVISTA5
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_CAMPOVISTA5")
            _ZALMETEC_CAMPOVISTA5 = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOVISTA5")
            ReportPropertyChanged("ZALMETEC_CAMPOVISTA5")
        End Set
    End Property
    Private _ZALMETEC_CAMPOVISTA5 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_CAMPOVISTA6() As String
        Get
            Return _ZALMETEC_CAMPOVISTA6
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_CAMPOVISTA6")
            _ZALMETEC_CAMPOVISTA6 = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOVISTA6")
            ReportPropertyChanged("ZALMETEC_CAMPOVISTA6")
        End Set
    End Property
    Private _ZALMETEC_CAMPOVISTA6 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_CODGRID() As String
        Get
            ' Returns the stored string with no trimming or case folding, so "G1" and "g1" are two
            ' different codes as far as this class is concerned.
            Return _ZALMETEC_CODGRID
        End Get
        Set(ByVal value As String)
            ' Unlike every other setter in the class, this one compares first, using
            ' String.Equals, which is ordinal and case sensitive. Changing "G1" to "G1" reports
            ' nothing, while "G1" to "g1" counts as a change and goes through
            ' ReportPropertyChanging. The object context rejects a reported key change on an
            ' entity attached in a state other than Added. The comparison therefore lets code
            ' reassign the same key to such an entity without that error.
            If Not String.Equals(_ZALMETEC_CODGRID, value) Then
                ReportPropertyChanging("ZALMETEC_CODGRID")
                ' Passes isNullable False, so a real change to Nothing throws a
                ' ConstraintException after ReportPropertyChanging has already run. The field
                ' keeps its previous key because the assignment never completes, and
                ' ReportPropertyChanged is not raised.
                _ZALMETEC_CODGRID = StructuralObject.SetValidValue(value, False, "ZALMETEC_CODGRID")
                ReportPropertyChanged("ZALMETEC_CODGRID")
            End If
        End Set
    End Property
    Private _ZALMETEC_CODGRID As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_NOMBRE1() As String
        Get
            Return _ZALMETEC_NOMBRE1
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_NOMBRE1")
            _ZALMETEC_NOMBRE1 = StructuralObject.SetValidValue(value, True, "ZALMETEC_NOMBRE1")
            ReportPropertyChanged("ZALMETEC_NOMBRE1")
        End Set
    End Property
    Private _ZALMETEC_NOMBRE1 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_NOMBRE2() As String
        Get
            Return _ZALMETEC_NOMBRE2
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_NOMBRE2")
            _ZALMETEC_NOMBRE2 = StructuralObject.SetValidValue(value, True, "ZALMETEC_NOMBRE2")
            ReportPropertyChanged("ZALMETEC_NOMBRE2")
        End Set
    End Property
    Private _ZALMETEC_NOMBRE2 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_NOMBRE3() As String
        Get
            Return _ZALMETEC_NOMBRE3
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_NOMBRE3")
            _ZALMETEC_NOMBRE3 = StructuralObject.SetValidValue(value, True, "ZALMETEC_NOMBRE3")
            ReportPropertyChanged("ZALMETEC_NOMBRE3")
        End Set
    End Property
    Private _ZALMETEC_NOMBRE3 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_NOMBRE4() As String
        Get
            Return _ZALMETEC_NOMBRE4
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_NOMBRE4")
            _ZALMETEC_NOMBRE4 = StructuralObject.SetValidValue(value, True, "ZALMETEC_NOMBRE4")
            ReportPropertyChanged("ZALMETEC_NOMBRE4")
        End Set
    End Property
    Private _ZALMETEC_NOMBRE4 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_NOMBRE5() As String
        Get
            Return _ZALMETEC_NOMBRE5
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_NOMBRE5")
            _ZALMETEC_NOMBRE5 = StructuralObject.SetValidValue(value, True, "ZALMETEC_NOMBRE5")
            ReportPropertyChanged("ZALMETEC_NOMBRE5")
        End Set
    End Property
    Private _ZALMETEC_NOMBRE5 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_NOMBRE6() As String
        Get
            Return _ZALMETEC_NOMBRE6
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_NOMBRE6")
            _ZALMETEC_NOMBRE6 = StructuralObject.SetValidValue(value, True, "ZALMETEC_NOMBRE6")
            ReportPropertyChanged("ZALMETEC_NOMBRE6")
        End Set
    End Property
    Private _ZALMETEC_NOMBRE6 As String

    ''' <summary>
    ''' Required. The setter refuses Nothing, but an instance made with New rather than
    ''' CreateZALMETEC_GRID starts with Nothing here and keeps it until assigned. The check runs
    ''' only inside the setter, never when the object is created.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_NOMGRID() As String
        Get
            Return _ZALMETEC_NOMGRID
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_NOMGRID")
            ' When this throws, the previous name stays in the field. Callers that catch the
            ' exception should not assume the property was cleared or changed.
            _ZALMETEC_NOMGRID = StructuralObject.SetValidValue(value, False, "ZALMETEC_NOMGRID")
            ReportPropertyChanged("ZALMETEC_NOMGRID")
        End Set
    End Property
    Private _ZALMETEC_NOMGRID As String

    ''' <summary>
    ''' The SELECTVISTA set accepts Nothing without error. Each assignment reports a change even
    ''' when it repeats the stored value, because only the key setter compares before notifying.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_SELECTVISTA1() As String
        Get
            Return _ZALMETEC_SELECTVISTA1
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELECTVISTA1")
            _ZALMETEC_SELECTVISTA1 = StructuralObject.SetValidValue(value, True, "ZALMETEC_SELECTVISTA1")
            ReportPropertyChanged("ZALMETEC_SELECTVISTA1")
        End Set
    End Property
    Private _ZALMETEC_SELECTVISTA1 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_SELECTVISTA2() As String
        Get
            Return _ZALMETEC_SELECTVISTA2
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELECTVISTA2")
            _ZALMETEC_SELECTVISTA2 = StructuralObject.SetValidValue(value, True, "ZALMETEC_SELECTVISTA2")
            ReportPropertyChanged("ZALMETEC_SELECTVISTA2")
        End Set
    End Property
    Private _ZALMETEC_SELECTVISTA2 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_SELECTVISTA3() As String
        Get
            Return _ZALMETEC_SELECTVISTA3
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELECTVISTA3")
            _ZALMETEC_SELECTVISTA3 = StructuralObject.SetValidValue(value, True, "ZALMETEC_SELECTVISTA3")
            ReportPropertyChanged("ZALMETEC_SELECTVISTA3")
        End Set
    End Property
    Private _ZALMETEC_SELECTVISTA3 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_SELECTVISTA4() As String
        Get
            Return _ZALMETEC_SELECTVISTA4
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELECTVISTA4")
            _ZALMETEC_SELECTVISTA4 = StructuralObject.SetValidValue(value, True, "ZALMETEC_SELECTVISTA4")
            ReportPropertyChanged("ZALMETEC_SELECTVISTA4")
        End Set
    End Property
    Private _ZALMETEC_SELECTVISTA4 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_SELECTVISTA5() As String
        Get
            Return _ZALMETEC_SELECTVISTA5
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELECTVISTA5")
            _ZALMETEC_SELECTVISTA5 = StructuralObject.SetValidValue(value, True, "ZALMETEC_SELECTVISTA5")
            ReportPropertyChanged("ZALMETEC_SELECTVISTA5")
        End Set
    End Property
    Private _ZALMETEC_SELECTVISTA5 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_SELECTVISTA6() As String
        Get
            Return _ZALMETEC_SELECTVISTA6
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELECTVISTA6")
            _ZALMETEC_SELECTVISTA6 = StructuralObject.SetValidValue(value, True, "ZALMETEC_SELECTVISTA6")
            ReportPropertyChanged("ZALMETEC_SELECTVISTA6")
        End Set
    End Property
    Private _ZALMETEC_SELECTVISTA6 As String

    ''' <summary>
    ''' Required in the same way as ZALMETEC_NOMGRID.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_TABLA() As String
        Get
            Return _ZALMETEC_TABLA
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_TABLA")
            _ZALMETEC_TABLA = StructuralObject.SetValidValue(value, False, "ZALMETEC_TABLA")
            ReportPropertyChanged("ZALMETEC_TABLA")
        End Set
    End Property
    Private _ZALMETEC_TABLA As String

    ''' <summary>
    ''' The VISTA set has the same shape. The six properties are independent: setting
    ''' ZALMETEC_VISTA1 neither reads nor changes ZALMETEC_VISTA2 to 6 or the other numbered sets.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_VISTA1() As String
        Get
            Return _ZALMETEC_VISTA1
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_VISTA1")
            _ZALMETEC_VISTA1 = StructuralObject.SetValidValue(value, True, "ZALMETEC_VISTA1")
            ReportPropertyChanged("ZALMETEC_VISTA1")
        End Set
    End Property
    Private _ZALMETEC_VISTA1 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_VISTA2() As String
        Get
            Return _ZALMETEC_VISTA2
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_VISTA2")
            _ZALMETEC_VISTA2 = StructuralObject.SetValidValue(value, True, "ZALMETEC_VISTA2")
            ReportPropertyChanged("ZALMETEC_VISTA2")
        End Set
    End Property
    Private _ZALMETEC_VISTA2 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_VISTA3() As String
        Get
            Return _ZALMETEC_VISTA3
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_VISTA3")
            _ZALMETEC_VISTA3 = StructuralObject.SetValidValue(value, True, "ZALMETEC_VISTA3")
            ReportPropertyChanged("ZALMETEC_VISTA3")
        End Set
    End Property
    Private _ZALMETEC_VISTA3 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_VISTA4() As String
        Get
            Return _ZALMETEC_VISTA4
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_VISTA4")
            _ZALMETEC_VISTA4 = StructuralObject.SetValidValue(value, True, "ZALMETEC_VISTA4")
            ReportPropertyChanged("ZALMETEC_VISTA4")
        End Set
    End Property
    Private _ZALMETEC_VISTA4 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_VISTA5() As String
        Get
            Return _ZALMETEC_VISTA5
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_VISTA5")
            _ZALMETEC_VISTA5 = StructuralObject.SetValidValue(value, True, "ZALMETEC_VISTA5")
            ReportPropertyChanged("ZALMETEC_VISTA5")
        End Set
    End Property
    Private _ZALMETEC_VISTA5 As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_VISTA6() As String
        Get
            Return _ZALMETEC_VISTA6
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_VISTA6")
            _ZALMETEC_VISTA6 = StructuralObject.SetValidValue(value, True, "ZALMETEC_VISTA6")
            ReportPropertyChanged("ZALMETEC_VISTA6")
        End Set
    End Property
    Private _ZALMETEC_VISTA6 As String

    ''' <summary>
    ''' This and ZALMETEC_SHOWEXPANDED are required strings. No values are checked here beyond not
    ''' being Nothing.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_SELPROVEEDOR() As String
        Get
            Return _ZALMETEC_SELPROVEEDOR
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELPROVEEDOR")
            _ZALMETEC_SELPROVEEDOR = StructuralObject.SetValidValue(value, False, "ZALMETEC_SELPROVEEDOR")
            ReportPropertyChanged("ZALMETEC_SELPROVEEDOR")
        End Set
    End Property
    Private _ZALMETEC_SELPROVEEDOR As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_SHOWEXPANDED() As String
        Get
            Return _ZALMETEC_SHOWEXPANDED
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SHOWEXPANDED")
            _ZALMETEC_SHOWEXPANDED = StructuralObject.SetValidValue(value, False, "ZALMETEC_SHOWEXPANDED")
            ReportPropertyChanged("ZALMETEC_SHOWEXPANDED")
        End Set
    End Property
    Private _ZALMETEC_SHOWEXPANDED As String

    ''' <summary>
    ''' Optional, although it is declared between required columns. Declaration order here does not
    ''' affect mapping, which goes by the property name in the attribute and in the notification
    ''' strings.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_CAMPOTEXTO() As String
        Get
            Return _ZALMETEC_CAMPOTEXTO
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_CAMPOTEXTO")
            _ZALMETEC_CAMPOTEXTO = StructuralObject.SetValidValue(value, True, "ZALMETEC_CAMPOTEXTO")
            ReportPropertyChanged("ZALMETEC_CAMPOTEXTO")
        End Set
    End Property
    Private _ZALMETEC_CAMPOTEXTO As String

    ''' <summary>
    ''' The six MOVREFERENCIA columns and the six MOVSERIE columns below are all required, and
    ''' CreateZALMETEC_GRID sets all of them. A caller that builds the object with New instead must
    ''' assign all twelve itself. Otherwise they remain Nothing, since the setter's check never ran.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVREFERENCIAALBC() As String
        Get
            Return _ZALMETEC_MOVREFERENCIAALBC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVREFERENCIAALBC")
            _ZALMETEC_MOVREFERENCIAALBC = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVREFERENCIAALBC")
            ReportPropertyChanged("ZALMETEC_MOVREFERENCIAALBC")
        End Set
    End Property
    Private _ZALMETEC_MOVREFERENCIAALBC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVREFERENCIAALBV() As String
        Get
            Return _ZALMETEC_MOVREFERENCIAALBV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVREFERENCIAALBV")
            _ZALMETEC_MOVREFERENCIAALBV = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVREFERENCIAALBV")
            ReportPropertyChanged("ZALMETEC_MOVREFERENCIAALBV")
        End Set
    End Property
    Private _ZALMETEC_MOVREFERENCIAALBV As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVREFERENCIAFACC() As String
        Get
            Return _ZALMETEC_MOVREFERENCIAFACC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVREFERENCIAFACC")
            _ZALMETEC_MOVREFERENCIAFACC = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVREFERENCIAFACC")
            ReportPropertyChanged("ZALMETEC_MOVREFERENCIAFACC")
        End Set
    End Property
    Private _ZALMETEC_MOVREFERENCIAFACC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVREFERENCIAFACV() As String
        Get
            Return _ZALMETEC_MOVREFERENCIAFACV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVREFERENCIAFACV")
            _ZALMETEC_MOVREFERENCIAFACV = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVREFERENCIAFACV")
            ReportPropertyChanged("ZALMETEC_MOVREFERENCIAFACV")
        End Set
    End Property
    Private _ZALMETEC_MOVREFERENCIAFACV As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVREFERENCIAPEDC() As String
        Get
            Return _ZALMETEC_MOVREFERENCIAPEDC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVREFERENCIAPEDC")
            _ZALMETEC_MOVREFERENCIAPEDC = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVREFERENCIAPEDC")
            ReportPropertyChanged("ZALMETEC_MOVREFERENCIAPEDC")
        End Set
    End Property
    Private _ZALMETEC_MOVREFERENCIAPEDC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVREFERENCIAPEDV() As String
        Get
            Return _ZALMETEC_MOVREFERENCIAPEDV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVREFERENCIAPEDV")
            _ZALMETEC_MOVREFERENCIAPEDV = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVREFERENCIAPEDV")
            ReportPropertyChanged("ZALMETEC_MOVREFERENCIAPEDV")
        End Set
    End Property
    Private _ZALMETEC_MOVREFERENCIAPEDV As String

    ''' <summary>
    ''' The MOVSERIE setters reject Nothing in the same way. For example, assigning Nothing to
    ''' ZALMETEC_MOVSERIEALBC throws on the SetValidValue line, and the field keeps its previous
    ''' string.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVSERIEALBC() As String
        Get
            Return _ZALMETEC_MOVSERIEALBC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVSERIEALBC")
            _ZALMETEC_MOVSERIEALBC = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVSERIEALBC")
            ReportPropertyChanged("ZALMETEC_MOVSERIEALBC")
        End Set
    End Property
    Private _ZALMETEC_MOVSERIEALBC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVSERIEALBV() As String
        Get
            Return _ZALMETEC_MOVSERIEALBV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVSERIEALBV")
            _ZALMETEC_MOVSERIEALBV = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVSERIEALBV")
            ReportPropertyChanged("ZALMETEC_MOVSERIEALBV")
        End Set
    End Property
    Private _ZALMETEC_MOVSERIEALBV As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVSERIEFACC() As String
        Get
            Return _ZALMETEC_MOVSERIEFACC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVSERIEFACC")
            _ZALMETEC_MOVSERIEFACC = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVSERIEFACC")
            ReportPropertyChanged("ZALMETEC_MOVSERIEFACC")
        End Set
    End Property
    Private _ZALMETEC_MOVSERIEFACC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVSERIEFACV() As String
        Get
            Return _ZALMETEC_MOVSERIEFACV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVSERIEFACV")
            _ZALMETEC_MOVSERIEFACV = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVSERIEFACV")
            ReportPropertyChanged("ZALMETEC_MOVSERIEFACV")
        End Set
    End Property
    Private _ZALMETEC_MOVSERIEFACV As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVSERIEPEDC() As String
        Get
            Return _ZALMETEC_MOVSERIEPEDC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVSERIEPEDC")
            _ZALMETEC_MOVSERIEPEDC = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVSERIEPEDC")
            ReportPropertyChanged("ZALMETEC_MOVSERIEPEDC")
        End Set
    End Property
    Private _ZALMETEC_MOVSERIEPEDC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MOVSERIEPÊDV() As String
        Get
            Return _ZALMETEC_MOVSERIEPÊDV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MOVSERIEPÊDV")
            ' The string given to ReportPropertyChanging, SetValidValue and ReportPropertyChanged
            ' must equal the property name exactly, Ê included. The change tracker resolves the
            ' member by that string, so a different spelling would refer to a property the entity
            ' type does not declare.
            _ZALMETEC_MOVSERIEPÊDV = StructuralObject.SetValidValue(value, False, "ZALMETEC_MOVSERIEPÊDV")
            ReportPropertyChanged("ZALMETEC_MOVSERIEPÊDV")
        End Set
    End Property
    Private _ZALMETEC_MOVSERIEPÊDV As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_SELPRECIOCOMPRA() As String
        Get
            Return _ZALMETEC_SELPRECIOCOMPRA
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELPRECIOCOMPRA")
            _ZALMETEC_SELPRECIOCOMPRA = StructuralObject.SetValidValue(value, False, "ZALMETEC_SELPRECIOCOMPRA")
            ReportPropertyChanged("ZALMETEC_SELPRECIOCOMPRA")
        End Set
    End Property
    Private _ZALMETEC_SELPRECIOCOMPRA As String

    ''' <summary>
    ''' The six FINALIZAR columns use the same suffixes as the MOVREFERENCIA and MOVSERIE columns,
    ''' but they are optional. They are not factory parameters, they accept Nothing, and they stay
    ''' Nothing on a new grid until assigned.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_FINALIZARALBC() As String
        Get
            Return _ZALMETEC_FINALIZARALBC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_FINALIZARALBC")
            _ZALMETEC_FINALIZARALBC = StructuralObject.SetValidValue(value, True, "ZALMETEC_FINALIZARALBC")
            ReportPropertyChanged("ZALMETEC_FINALIZARALBC")
        End Set
    End Property
    Private _ZALMETEC_FINALIZARALBC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_FINALIZARALBV() As String
        Get
            Return _ZALMETEC_FINALIZARALBV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_FINALIZARALBV")
            _ZALMETEC_FINALIZARALBV = StructuralObject.SetValidValue(value, True, "ZALMETEC_FINALIZARALBV")
            ReportPropertyChanged("ZALMETEC_FINALIZARALBV")
        End Set
    End Property
    Private _ZALMETEC_FINALIZARALBV As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_FINALIZARFACC() As String
        Get
            Return _ZALMETEC_FINALIZARFACC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_FINALIZARFACC")
            _ZALMETEC_FINALIZARFACC = StructuralObject.SetValidValue(value, True, "ZALMETEC_FINALIZARFACC")
            ReportPropertyChanged("ZALMETEC_FINALIZARFACC")
        End Set
    End Property
    Private _ZALMETEC_FINALIZARFACC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_FINALIZARFACV() As String
        Get
            Return _ZALMETEC_FINALIZARFACV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_FINALIZARFACV")
            _ZALMETEC_FINALIZARFACV = StructuralObject.SetValidValue(value, True, "ZALMETEC_FINALIZARFACV")
            ReportPropertyChanged("ZALMETEC_FINALIZARFACV")
        End Set
    End Property
    Private _ZALMETEC_FINALIZARFACV As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_FINALIZARPEDC() As String
        Get
            Return _ZALMETEC_FINALIZARPEDC
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_FINALIZARPEDC")
            _ZALMETEC_FINALIZARPEDC = StructuralObject.SetValidValue(value, True, "ZALMETEC_FINALIZARPEDC")
            ReportPropertyChanged("ZALMETEC_FINALIZARPEDC")
        End Set
    End Property
    Private _ZALMETEC_FINALIZARPEDC As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_FINALIZARPEDV() As String
        Get
            Return _ZALMETEC_FINALIZARPEDV
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_FINALIZARPEDV")
            _ZALMETEC_FINALIZARPEDV = StructuralObject.SetValidValue(value, True, "ZALMETEC_FINALIZARPEDV")
            ReportPropertyChanged("ZALMETEC_FINALIZARPEDV")
        End Set
    End Property
    Private _ZALMETEC_FINALIZARPEDV As String

    ''' <summary>
    ''' This property, ZALMETEC_RESERVARALRECIBIR and ZALMETEC_MULTIALM are the last three required
    ''' factory parameters.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_SELABLVEXISTENTE() As String
        Get
            Return _ZALMETEC_SELABLVEXISTENTE
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_SELABLVEXISTENTE")
            _ZALMETEC_SELABLVEXISTENTE = StructuralObject.SetValidValue(value, False, "ZALMETEC_SELABLVEXISTENTE")
            ReportPropertyChanged("ZALMETEC_SELABLVEXISTENTE")
        End Set
    End Property
    Private _ZALMETEC_SELABLVEXISTENTE As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_RESERVARALRECIBIR() As String
        Get
            Return _ZALMETEC_RESERVARALRECIBIR
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_RESERVARALRECIBIR")
            _ZALMETEC_RESERVARALRECIBIR = StructuralObject.SetValidValue(value, False, "ZALMETEC_RESERVARALRECIBIR")
            ReportPropertyChanged("ZALMETEC_RESERVARALRECIBIR")
        End Set
    End Property
    Private _ZALMETEC_RESERVARALRECIBIR As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False), DataMemberAttribute()> _
    Public Property ZALMETEC_MULTIALM() As String
        Get
            Return _ZALMETEC_MULTIALM
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_MULTIALM")
            ' ZALMETEC_MULTIALM is the last factory parameter. A ConstraintException here happens
            ' after the other twenty required columns were already set on an object that the
            ' factory then never returns.
            _ZALMETEC_MULTIALM = StructuralObject.SetValidValue(value, False, "ZALMETEC_MULTIALM")
            ReportPropertyChanged("ZALMETEC_MULTIALM")
        End Set
    End Property
    Private _ZALMETEC_MULTIALM As String

    ''' <summary>
    ''' ZALMETEC_ORDENCAB and ZALMETEC_ORDENLIN are the last scalar columns and both are optional.
    ''' As with every string property here, SetValidValue stores the given value unchanged, with
    ''' nothing trimmed, parsed or validated beyond the nullability flag.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_ORDENCAB() As String
        Get
            Return _ZALMETEC_ORDENCAB
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_ORDENCAB")
            _ZALMETEC_ORDENCAB = StructuralObject.SetValidValue(value, True, "ZALMETEC_ORDENCAB")
            ReportPropertyChanged("ZALMETEC_ORDENCAB")
        End Set
    End Property
    Private _ZALMETEC_ORDENCAB As String

    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True), DataMemberAttribute()> _
    Public Property ZALMETEC_ORDENLIN() As String
        Get
            Return _ZALMETEC_ORDENLIN
        End Get
        Set(ByVal value As String)
            ReportPropertyChanging("ZALMETEC_ORDENLIN")
            _ZALMETEC_ORDENLIN = StructuralObject.SetValidValue(value, True, "ZALMETEC_ORDENLIN")
            ReportPropertyChanged("ZALMETEC_ORDENLIN")
        End Set
    End Property
    Private _ZALMETEC_ORDENLIN As String

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' XmlIgnore and SoapIgnore keep the related field rows out of XML and SOAP serialization.
    ''' DataMemberAttribute keeps them in data contract serialization, so the two formats carry
    ''' different amounts of the object graph.
    ''' </summary>
    <XmlIgnoreAttribute(), SoapIgnoreAttribute(), DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRIDCAMPOS")> _
    Public Property ZALMETEC_GRIDCAMPOS() As EntityCollection(Of ZALMETEC_GRIDCAMPOS)
        Get
            ' No field backs this property. Each read asks the RelationshipManager for the
            ' collection registered under the fully qualified relationship name and the target
            ' role name. That collection is created on first use and returned again on later
            ' reads. The qualified name must equal the attribute's namespace and relationship name
            ' joined by a dot, or the lookup fails at run time. On a detached grid the collection
            ' holds only rows added to it in memory.
            Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of ZALMETEC_GRIDCAMPOS)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRIDCAMPOS")
        End Get
        Set(ByVal value As EntityCollection(Of ZALMETEC_GRIDCAMPOS))
            ' A Nothing value is ignored and the current collection stays in place. Only a
            ' non-Nothing collection is handed to InitializeRelatedCollection, which binds it to
            ' this grid under the same relationship and role names used by the getter.
            If Not value Is Nothing Then
                CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of ZALMETEC_GRIDCAMPOS)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDCAMPOS_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRIDCAMPOS", value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' DEN-46543: Opciones asociadas a los listados.
    ''' </summary>
    <XmlIgnoreAttribute(), SoapIgnoreAttribute(), DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("WeltaRex.v10ZalmetecModel", "FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRIDOPCIONES")> _
    Public Property ZALMETEC_GRIDOPCIONES() As EntityCollection(Of ZALMETEC_GRIDOPCIONES)
        Get
            ' Follows the same rules as ZALMETEC_GRIDCAMPOS, using the relationship for option
            ' rows.
            Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of ZALMETEC_GRIDOPCIONES)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRIDOPCIONES")
        End Get
        Set(ByVal value As EntityCollection(Of ZALMETEC_GRIDOPCIONES))
            ' Same rule as the field-row setter: Nothing leaves the option rows untouched, and any
            ' other collection is bound under the option relationship's name and role.
            If Not value Is Nothing Then
                CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of ZALMETEC_GRIDOPCIONES)("WeltaRex.v10ZalmetecModel.FK_ZALMETEC_GRIDOPCIONES_ZALMETEC_GRID_ZALMETEC_CODGRID", "ZALMETEC_GRIDOPCIONES", value)
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Exposes the grid code through IModelBase. Setting Code has no effect, so the key can only
    ''' change through ZALMETEC_CODGRID.
    ''' </summary>
    Public Property Code() As String Implements WeltaRex.Base.IModelBase.Code
        Get
            ' Assigning to the property's own name is how VB sets the return value. The getter
            ' therefore returns the current ZALMETEC_CODGRID, including Nothing for a grid made
            ' with New whose key was never set, or one from CreateZALMETEC_GRID given a Nothing
            ' code.
            Code = ZALMETEC_CODGRID
        End Get
        Set(ByVal value As String)

        End Set
    End Property
End Class
End Namespace
