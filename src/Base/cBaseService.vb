' Gives each entity service the same create, read, save and delete steps over one unit of work,
' while subclasses supply code generation, lookup by code and validation. Save chooses between
' insert and update from the entity's Code. Insert, Delete and Save commit at once unless their
' commit flag is False, which lets several changes go out together in one later SaveChanges call.
Imports WeltaRex.DataLib
Imports WeltaRex.v10ZalmetecModel
Imports System.Data.Entity.Core.Objects
Namespace Base
    Public MustInherit Class cBaseService(Of T As {Class, IModelBase})
        Public uofw As cUnitOfWork
        Public Sub New(Optional EnableLazyLoading As Boolean = True, Optional con As String = "")
            uofw = New cUnitOfWork(EnableLazyLoading, con)
        End Sub
        ''' <summary>
        ''' Taking an existing cUnitOfWork lets several services share one context, so an entity
        ''' tracked through one service can be saved or deleted through another.
        ''' </summary>
        Public Sub New(ByRef puofw As cUnitOfWork)
            uofw = puofw
        End Sub
        Public MustOverride Function getNewCode() As String
        Public MustOverride ReadOnly Property getCodeLength As Integer
        Public MustOverride Function getByCode(pcode As String) As T

        Public Sub Detach(Entity As T)
            If Not uofw.IsTracked(Entity) Then
                Throw New Exception("Not tracked")
            End If
            Dim objset As ObjectSet(Of T) = uofw.Context.CreateObjectSet(Of T)()
            objset.Detach(Entity)
        End Sub
        ''' <summary>
        ''' Without a state the entity joins the context as Unchanged, so nothing is written for it
        ''' until a property changes or a state such as Modified is passed.
        ''' </summary>
        Public Sub Attach(Entity As T, Optional state As System.Data.Entity.EntityState? = Nothing)
            If uofw.IsTracked(Entity) Then
                Throw New Exception("Already tracked")
            End If
            Dim objset As ObjectSet(Of T) = uofw.Context.CreateObjectSet(Of T)()
            objset.Attach(Entity)
            If state.HasValue Then
                uofw.Context.ObjectStateManager.ChangeObjectState(Entity, state.Value)
            End If
        End Sub
        Public Overridable Function getAll() As IQueryable(Of T)
            Dim objset As ObjectSet(Of T) = uofw.Context.CreateObjectSet(Of T)()
            Return objset.AsQueryable()
        End Function
        Public Overridable Sub Save(pEntity As T, Optional pvalidate As Boolean = True, Optional commit As Boolean = True)
            If pvalidate Then
                Validate(pEntity)
            End If
            ' Nothing, an empty string or "0" counts as a new record. The "0" case covers integer
            ' keys such as ZALMETEC_ID, whose Code reads "0" when unset.
            If pEntity.Code Is Nothing OrElse pEntity.Code.Length = 0 OrElse pEntity.Code = "0" Then
                Dim ncod As String
                ncod = getNewCode()
                Dim obj As T
                obj = getByCode(ncod)
                ' Loops until getByCode returns Nothing, so a code already in use is never
                ' assigned; an empty code leaves Code as it was before the insert.
                While Not obj Is Nothing
                    ncod = getNewCode()
                    obj = getByCode(ncod)
                End While
                If ncod.Length > 0 Then
                    pEntity.Code = ncod
                End If
                Insert(pEntity, commit)
            Else
                ' Nothing is added or attached on this path, so the entity must already be tracked
                ' for its edits to be written.
                If commit Then
                    SaveChanges()
                End If
            End If
        End Sub
        Public Sub Insert(Entity As T, Optional pcommit As Boolean = True)
            If Not uofw.IsTracked(Entity) Then
                Dim objset As ObjectSet(Of T) = uofw.Context.CreateObjectSet(Of T)()
                objset.AddObject(Entity)
            End If
            If pcommit Then
                SaveChanges()
            End If
        End Sub
        Public Overridable Sub Delete(Entity As T, Optional commit As Boolean = True)

            If uofw.IsTracked(Entity) Then
                uofw.Context.DeleteObject(Entity)
                If commit Then
                    SaveChanges()
                End If
            Else
                Throw New Exception("Not Tracked")
            End If
        End Sub
        Public Sub SaveChanges()
            uofw.SaveChanges()
        End Sub
        Public MustOverride Function Validate(Entity As T) As Boolean
        ''' <summary>
        ''' Pads only strings that parse as Integer, with spaces on the left; for example "42" with
        ''' getCodeLength 6 becomes "    42". Text, Nothing and values too big for Integer come back
        ''' as given.
        ''' </summary>
        Public Function getCodetoLength(pcod As String) As String
            Dim p As Integer
            If Not Integer.TryParse(pcod, p) Then
                Return pcod
            End If

            Return pcod.PadLeft(getCodeLength)
        End Function
    End Class


End Namespace
