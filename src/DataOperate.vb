Imports System.Configuration
Imports Npgsql

Namespace Global

    ''' <summary>
    ''' The form's data layer on PostgreSQL. The connection is the setting "DataOperate" in App.config.
    ''' </summary>
    Public Class DataOperate

        Private ReadOnly connectionString As String

        Public Sub New()
            connectionString = ConfigurationManager.ConnectionStrings("DataOperate").ConnectionString
        End Sub

        ''' <summary>
        ''' Runs sql and returns its result as the table tableName of a new DataSet.
        ''' </summary>
        Public Function GetDataUnion(ByVal tableName As String, ByVal sql As String) As DataSet
            Dim ds As New DataSet
            Using da As New NpgsqlDataAdapter(sql, connectionString)
                da.Fill(ds, tableName)
            End Using
            Return ds
        End Function

        ''' <summary>
        ''' Writes the changed rows of each table of ds to the database table of the same name, all or
        ''' none. Columns that the database table lacks are not written. Returns "成功更新", or the
        ''' error's text.
        ''' </summary>
        Public Function SaveData(ByVal ds As DataSet, ByVal name As String) As String
            Try
                Using conn As New NpgsqlConnection(connectionString)
                    conn.Open()
                    Using tran As NpgsqlTransaction = conn.BeginTransaction()
                        For Each dt As DataTable In ds.Tables
                            Using da As New NpgsqlDataAdapter("select * from " & dt.TableName, conn), cb As New NpgsqlCommandBuilder(da)
                                da.Update(dt)
                            End Using
                        Next
                        tran.Commit()
                    End Using
                End Using
                Return "成功更新"
            Catch ex As Exception
                Return name & "保存失败：" & ex.Message
            End Try
        End Function

    End Class

End Namespace
