Imports System.Data.SqlClient

''' <summary>
''' Runs one query at a time in the background. When it is done, QueryExecuterIsIdle and
''' QueryHasCompleted are both True and DataBuffer holds its result, replacing the last one; a
''' query that fails is logged in red and leaves an empty table.
''' </summary>
Public Class SQLConnector
    Public DataBuffer As New DataSet
    Public QueryExecuterIsIdle As Boolean = True
    Public QueryHasCompleted As Boolean = False
    Private sConnectionString As String = ""
    Private WithEvents Executer As New BackgroundWorker

    Public Sub SetConnectionString(sServer As String, sUsername As String, sPassword As String, sDatabase As String)
        Dim oBuilder As New SqlConnectionStringBuilder
        oBuilder.DataSource = sServer
        oBuilder.UserID = sUsername
        oBuilder.Password = sPassword
        oBuilder.InitialCatalog = sDatabase
        sConnectionString = oBuilder.ConnectionString
    End Sub

    Public Sub RunQuery(sSQL As String)
        QueryExecuterIsIdle = False
        QueryHasCompleted = False
        Executer.RunWorkerAsync(sSQL)
    End Sub

    Private Sub Executer_DoWork(sender As Object, e As DoWorkEventArgs) Handles Executer.DoWork
        Dim oResult As New DataSet
        Using oConnection As New SqlConnection(sConnectionString)
            Call New SqlDataAdapter(e.Argument, oConnection).Fill(oResult)
        End Using
        e.Result = oResult
    End Sub

    ' Raised on the thread that called RunQuery, which keeps Log on the form's thread.
    Private Sub Executer_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Executer.RunWorkerCompleted
        If e.Error Is Nothing Then
            DataBuffer = e.Result
        Else
            Log("SQL query failed..." & e.Error.Message, Color.Red)
            DataBuffer = New DataSet
            DataBuffer.Tables.Add()
        End If
        QueryHasCompleted = True
        QueryExecuterIsIdle = True
    End Sub

End Class
