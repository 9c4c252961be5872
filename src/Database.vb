Imports System.Configuration
Imports System.Data.Common

''' <summary>
''' データベースアクセス。App.config の接続文字列 "Ekiden" とそのプロバイダで、呼出し毎に接続~実行~切断する。
''' 値はパラメタ（位置指定の ?）で渡せる。
''' </summary>
Module Database

    Private Function Factory() As DbProviderFactory
        ' The provider name is read from the "Ekiden" connection string on every call; a missing
        ' entry or unregistered provider throws, and the public functions catch it.
        Return DbProviderFactories.GetFactory(ConfigurationManager.ConnectionStrings("Ekiden").ProviderName)
    End Function

    Private Function OpenConnection() As DbConnection
        Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("Ekiden")
        Dim con As DbConnection = Factory().CreateConnection()
        con.ConnectionString = setting.ConnectionString
        ' Each call opens its own connection, which the caller disposes with Using, so nothing
        ' stays open between calls.
        con.Open()
        Return con
    End Function

    Private Function CreateCommand(ByVal con As DbConnection, ByVal strSQL As String, ByVal values() As Object) As DbCommand
        Dim cmd As DbCommand = con.CreateCommand()
        cmd.CommandText = strSQL
        ' Parameters are unnamed and added in array order, so they bind to the ? markers by
        ' position; values must follow the order of the markers in the SQL.
        For Each value As Object In values
            Dim prm As DbParameter = cmd.CreateParameter()
            prm.Value = value
            cmd.Parameters.Add(prm)
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' SELECT の結果を strTableName の DataTable で返す。成功時は strMsg を "" にし、失敗時は strMsg に例外の内容を付け足す。
    ''' </summary>
    Public Function FP_GetDataAdapter(ByVal strSQL As String, ByVal strTableName As String, ByRef strMsg As String, ByVal ParamArray values() As Object) As DataTable
        Dim dtTable As New DataTable(strTableName)
        Try
            Using con As DbConnection = OpenConnection(), adapter As DbDataAdapter = Factory().CreateDataAdapter()
                adapter.SelectCommand = CreateCommand(con, strSQL, values)
                adapter.Fill(dtTable)
            End Using
            ' Callers preset strMsg to a context label and treat strMsg <> "" as failure; on
            ' failure the label stays and the exception text follows it on a new line.
            strMsg = ""
        Catch ex As Exception
            strMsg = strMsg & vbCrLf & ex.Message
        End Try
        ' The table is returned even after a failure, empty or partly filled, never Nothing.
        Return dtTable
    End Function

    ''' <summary>
    ''' INSERT, UPDATE, DELETE を実行する。失敗時はエラーを表示して False を返す。
    ''' </summary>
    Public Function FP_SetSQL1(ByVal strSQL As String, ByVal strProcName As String, ByVal strTableName As String, ByVal ParamArray values() As Object) As Boolean
        Try
            Using con As DbConnection = OpenConnection()
                CreateCommand(con, strSQL, values).ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            ' The error is shown here, so callers only check the Boolean.
            MessageBox.Show(strProcName & "（" & strTableName & "）に失敗しました。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
