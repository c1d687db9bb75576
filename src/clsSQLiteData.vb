Imports System.Data.SQLite

''' <summary>
''' Wraps one SQLite file. Every method opens its own connection from m_ConnectionString and closes
''' it before returning, so nothing is held between calls, and two calls are never atomic together.
''' </summary>
Public Class clsSQLiteData

#Region "Properties definition"
    Private m_ConnectionString As String
#End Region

#Region "Database connection"

    Public Sub New()
        ' the database lives in the per-user data folder; it is created from the schema on the first start
        Dim strDefaultDataPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Reflection.Assembly.GetExecutingAssembly().GetName().Name)
        Dim strDatabaseFile As String = IO.Path.Combine(strDefaultDataPath, "WeBup.db")
        m_ConnectionString = "Data Source=" & strDatabaseFile
        If Not IO.File.Exists(strDatabaseFile) Then
            IO.Directory.CreateDirectory(strDefaultDataPath)
            Try
                ' Opening the connection creates the empty file. If the script fails, the file is
                ' deleted below, so the next start runs the schema again instead of finding a file
                ' with no tables.
                ExecuteNonQuery(My.Resources.schema_sql)
            Catch ex As Exception
                ExLogger("clsSQLiteData_New", Err, ex)
                IO.File.Delete(strDatabaseFile)
            End Try
        End If
    End Sub

    Private Function ExecuteNonQuery(ByVal sql As String, Optional ByVal values As Dictionary(Of String, String) = Nothing) As Integer
        Using cnn As New SQLiteConnection(m_ConnectionString)
            cnn.Open()
            Using cmd As New SQLiteCommand(sql, cnn)
                If values IsNot Nothing Then
                    Dim i As Integer = 0
                    For Each val As KeyValuePair(Of String, String) In values
                        cmd.Parameters.AddWithValue("@p" & i, val.Value)
                        i += 1
                    Next
                End If
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

#End Region

#Region "Queries"

    ''' <summary>
    ''' Errors are logged, not thrown, and the table built so far is returned, so to the caller a
    ''' failed query looks like an empty or short result.
    ''' </summary>
    Public Function GetDataTable(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Try
            Using cnn As New SQLiteConnection(m_ConnectionString)
                cnn.Open()
                Using cmd As New SQLiteCommand(sql, cnn)
                    Using reader As SQLiteDataReader = cmd.ExecuteReader()
                        dt.Load(reader)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ExLogger("clsSQLiteData_GetDataTable", Err, ex)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Unlike GetDataTable, errors propagate here. No row and a NULL value both give an empty
    ''' string; otherwise the value's text is returned, so COUNT(*) on an empty table gives "0".
    ''' </summary>
    Public Function ExecuteScalar(ByVal sql As String) As String
        Using cnn As New SQLiteConnection(m_ConnectionString)
            cnn.Open()
            Using cmd As New SQLiteCommand(sql, cnn)
                Dim value As Object = cmd.ExecuteScalar()
                If value Is Nothing OrElse IsDBNull(value) Then Return ""
                Return value.ToString()
            End Using
        End Using
    End Function

    Public Function Insert(ByVal tableName As String, ByVal data As Dictionary(Of String, String)) As Boolean
        Try
            Dim columns As New List(Of String)
            Dim params As New List(Of String)
            For Each val As KeyValuePair(Of String, String) In data
                columns.Add(val.Key)
                params.Add("@p" & params.Count)
            Next
            ExecuteNonQuery("INSERT INTO " & tableName & " (" & String.Join(", ", columns) & ") VALUES (" & String.Join(", ", params) & ")", data)
            Return True
        Catch ex As Exception
            ExLogger("clsSQLiteData_Insert", Err, ex)
            Return False
        End Try
    End Function

    Public Function Update(ByVal tableName As String, ByVal data As Dictionary(Of String, String), ByVal where As String) As Boolean
        Try
            Dim sets As New List(Of String)
            For Each val As KeyValuePair(Of String, String) In data
                sets.Add(val.Key & " = @p" & sets.Count)
            Next
            ExecuteNonQuery("UPDATE " & tableName & " SET " & String.Join(", ", sets) & " WHERE " & where, data)
            Return True
        Catch ex As Exception
            ExLogger("clsSQLiteData_Update", Err, ex)
            Return False
        End Try
    End Function

    Public Function Delete(ByVal tableName As String, ByVal where As String) As Boolean
        Try
            ExecuteNonQuery("DELETE FROM " & tableName & " WHERE " & where)
            Return True
        Catch ex As Exception
            ExLogger("clsSQLiteData_Delete", Err, ex)
            Return False
        End Try
    End Function

    Public Function ClearTable(ByVal tableName As String, ByVal bResetIDs As Boolean) As Boolean
        Try
            ExecuteNonQuery("DELETE FROM " & tableName)
            ' Removing the table's sqlite_sequence row makes the next AUTOINCREMENT ID start again
            ' at 1 in the now empty table; a table without AUTOINCREMENT has no such row.
            If bResetIDs Then
                Dim values As New Dictionary(Of String, String)
                ' sqlite_sequence stores names without brackets, so [Group] is looked up as Group;
                ' the key "name" is ignored, and only its position as @p0 counts.
                values.Add("name", tableName.Trim("["c, "]"c))
                ExecuteNonQuery("DELETE FROM sqlite_sequence WHERE name = @p0", values)
            End If
            Return True
        Catch ex As Exception
            ExLogger("clsSQLiteData_ClearTable", Err, ex)
            Return False
        End Try
    End Function

#End Region

#Region "Export and import"

    Public Function ExportTableAsXML(ByVal tableName As String, ByVal folder As String) As Boolean
        Try
            Dim dt As DataTable = GetDataTable("SELECT * FROM " & tableName)
            ' The XML table name drops the brackets, but the file name below keeps tableName as
            ' passed, so [Group] is written to [Group].xml holding a table called Group.
            dt.TableName = tableName.Trim("["c, "]"c)
            dt.WriteXml(folder & "\" & tableName & ".xml", XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            ExLogger("clsSQLiteData_ExportTableAsXML", Err, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' All rows go through one transaction. A failing row throws before Commit, disposing the
    ''' uncommitted transaction rolls every row back, and the error is logged with False returned.
    ''' </summary>
    Private Function ImportTableFromXML(ByVal tableName As String, ByVal xmlFile As String) As Boolean
        ' write the exported rows back into their table, replacing the rows with the same ID
        Try
            Dim dt As New DataTable
            dt.ReadXml(xmlFile)
            Using cnn As New SQLiteConnection(m_ConnectionString)
                cnn.Open()
                Using trn As SQLiteTransaction = cnn.BeginTransaction()
                    For Each row As DataRow In dt.Rows
                        Dim columns As New List(Of String)
                        Dim params As New List(Of String)
                        Using cmd As New SQLiteCommand(cnn)
                            For Each col As DataColumn In dt.Columns
                                columns.Add(col.ColumnName)
                                params.Add("@p" & params.Count)
                                cmd.Parameters.AddWithValue(params(params.Count - 1), row(col))
                            Next
                            ' INSERT OR REPLACE deletes any existing row that clashes on a primary
                            ' or unique key before inserting; rows that are not in the file stay.
                            ' Each row gets its own command, with placeholders numbered from @p0
                            ' in column order.
                            cmd.CommandText = "INSERT OR REPLACE INTO " & tableName & " (" & String.Join(", ", columns) & ") VALUES (" & String.Join(", ", params) & ")"
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    trn.Commit()
                End Using
            End Using
            Return True
        Catch ex As Exception
            ExLogger("clsSQLiteData_ImportTableFromXML", Err, ex)
            Return False
        End Try
    End Function

    Public Function updateGroups(ByVal xmlFile As String) As Boolean
        ' GROUP is an SQL keyword, so this table name must keep its brackets when it is pasted
        ' into the statement.
        Return ImportTableFromXML("[Group]", xmlFile)
    End Function

    Public Function updateWebsiteList(ByVal xmlFile As String) As Boolean
        Return ImportTableFromXML("Website_list", xmlFile)
    End Function

    Public Function updateDbList(ByVal xmlFile As String) As Boolean
        Return ImportTableFromXML("DB_list", xmlFile)
    End Function

    Public Function updateFsList(ByVal xmlFile As String) As Boolean
        Return ImportTableFromXML("FS_list", xmlFile)
    End Function

#End Region

End Class
