' Reads column metadata and lookup values from SQL Server through a data manager created on each
' call from the stored connection string. Each method opens that manager, runs one query into a
' dataset and closes it in Finally, even when the query fails.
Imports System.Data.SqlClient
Imports WeltaRex.Extensions

Namespace Services
    Public Class cDBCamposService
        Private m_constring As String
        Sub New(pconstr As String)
            m_constring = pconstr
        End Sub


        Public Function getInfoFromTable(ptable As String) As List(Of TableInfo)
            Dim lret As New List(Of TableInfo)
            Dim ldatamanager As New Zalmetec.clsDataManager(m_constring, Zalmetec.clsDataManager.providerType.SqlClient)
            Try
                ldatamanager.OpenConnection()
                ' Single quotes are doubled so that a table name such as a'b stays inside the
                ' literal, giving exec sp_columns 'a''b'. A null name becomes an empty literal.
                Dim sqlstr As String = "exec sp_columns '" & If(ptable, "").Replace("'", "''") & "'"
                Dim lds = ldatamanager.ExecuteQueryDS(sqlstr, False)
                If lds.Tables(0).Rows.Count > 0 Then
                    For i As Integer = 0 To lds.Tables(0).Rows.Count - 1
                        Dim linfo As New TableInfo
                        linfo.ColName = lds.Tables(0).Rows(i).Field(Of String)("COLUMN_NAME")
                        ' sp_columns reports DATA_TYPE as a smallint, so it is read as Int16 and
                        ' widened into the Integer field.
                        linfo.DataType = lds.Tables(0).Rows(i).Field(Of Int16)("DATA_TYPE")
                        linfo.TypeName = lds.Tables(0).Rows(i).Field(Of String)("TYPE_NAME")
                        lret.Add(linfo)
                    Next
                End If
            Catch ex As Exception
                Throw ex
            Finally
                If ldatamanager IsNot Nothing Then ldatamanager.CloseConnection()
            End Try
            Return lret
        End Function


        Public Function getNameFromSelect(pselect As String, ByRef pvalue As String) As String
            Dim ldatamanager As New Zalmetec.clsDataManager(m_constring, Zalmetec.clsDataManager.providerType.SqlClient)
            Dim lname As String = ""
            Try
                ' The template must contain @PARM1@, which is replaced by the quote-doubled value:
                ' a'b turns where cod='@PARM1@' into where cod='a''b'.
                Dim sqlstr As String = pselect.Replace("@PARM1@", If(pvalue, "").Replace("'", "''"))
                ldatamanager.OpenConnection()
                Dim lds = ldatamanager.ExecuteQueryDS(sqlstr, False)
                If lds.Tables(0).Rows.Count > 0 Then
                    ' Column 0 of the first row overwrites the caller's value and column 1 is
                    ' returned. With no rows, the value is left as passed and the result is an
                    ' empty string.
                    pvalue = lds.Tables(0).Rows(0).Field(Of String)(0)
                    lname = lds.Tables(0).Rows(0).Field(Of String)(1)
                End If
            Catch ex As Exception
                Throw ex
            Finally
                If ldatamanager IsNot Nothing Then ldatamanager.CloseConnection()
            End Try
            Return lname
        End Function


    End Class

    Public Class TableInfo
        Public ColName As String
        Public DataType As Integer
        Public TypeName As String

    End Class
End Namespace
