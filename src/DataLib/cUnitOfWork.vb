Option Explicit On
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Core.Objects.DataClasses
Namespace DataLib

    Public Class cUnitOfWork
        Public Context As WeltaRex.v10ZalmetecModel.v10ZalmetecEntities

        ''' <summary> Constructor. Inicializa el contexto de entidad y configura el Lazy Loading. </summary>
        Public Sub New(ByVal EnableLazyLoading As Boolean, ByVal con As String)
            Context = New WeltaRex.v10ZalmetecModel.v10ZalmetecEntities(con)
            Context.ContextOptions.LazyLoadingEnabled = EnableLazyLoading
            ' Commands running longer than 60 seconds fail with a timeout instead of using the
            ' provider's default.
            Context.CommandTimeout = 60
        End Sub

        Public Sub UnitOfWork(ByRef pcont As WeltaRex.v10ZalmetecModel.v10ZalmetecEntities)
            Context = pcont
        End Sub

        ''' <summary> Verifica si una entidad está en el contexto. </summary>
        Function IsTracked(ByVal entity As Object) As Boolean

            Dim ose As ObjectStateEntry = Nothing
            ' Returns False when the entity is not attached to this context; the entry that is
            ' found is discarded.
            Return Context.ObjectStateManager.TryGetObjectStateEntry(entity, ose)
        End Function
        ''' <summary> Guarda los cambios. </summary>
        Public Sub SaveChanges()
            Context.SaveChanges()
        End Sub
    End Class


End Namespace
