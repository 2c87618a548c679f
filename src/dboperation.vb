''' <summary>
''' Wraps one OleDb command and its connection: callers set objcmd's text and parameters, then run
''' it through one of the execute methods. ExecuteNoneQuery, ExecuteQuery and filldata each open the
''' connection only if it is closed and close it in Finally, so one instance can run several times.
''' Their failures are rethrown with the method's tag appended to the message.
''' </summary>
Public Class dboperation

    Public objcmd As OleDb.OleDbCommand
    Private connection As OleDb.OleDbConnection
    Private objda As OleDb.OleDbDataAdapter
    Private dataset As DataSet
    Friend TashtarPath As String = ""

    Public Sub New(ByVal CnStr As String)
        Try
            objcmd = New OleDb.OleDbCommand
            ' The given folder must contain a Database subfolder holding settings.mdb, which is
            ' opened through the Jet 4.0 OLE DB provider.
            connection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CnStr & "\Database\settings.mdb;Persist Security Info=False;")
            objcmd.Connection = connection
        Catch ex As Exception
            Throw New Exception(ex.Message & "dboperation.Constructor()")
        End Try
    End Sub

    Public Sub New()
        Try
            objcmd = New OleDb.OleDbCommand
            Mmdl.TashtarPath = TashtarPath
            connection = New OleDb.OleDbConnection(Mmdl.Connstr())
            objcmd.Connection = connection
        Catch ex As Exception
            Throw New Exception(ex.Message & "dboperation.Constructor()")
        End Try
    End Sub

    Public Function getConnection() As OleDb.OleDbConnection
        Return connection
    End Function
    Public Sub openConnection()
        Try
            connection.Open()
        Catch ex As Exception
            Throw New Exception(ex.Message & "dboperation.OpenConnection()")
        End Try
    End Sub
    ''' <summary>
    ''' Runs a command that returns no rows and discards the affected-row count.
    ''' </summary>
    Public Sub ExecuteNoneQuery()
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            objcmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception(ex.Message & "dboperation.executequery()")
        Finally : connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first column of the first row as text, or "-1" when the command yields no row.
    ''' The reader is disposed before the Finally closes the connection.
    ''' </summary>
    Public Function ExecuteQuery() As String
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            Using dr As OleDb.OleDbDataReader = objcmd.ExecuteReader()
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return "-1"
                End If
            End Using


        Catch ex As Exception
            Throw New Exception(ex.Message & "dboperation.executequery()")
        Finally : connection.Close()
        End Try
    End Function

    Public Function filldata() As DataSet
        Try
            ' Each call makes a new adapter and DataSet, replacing the previous ones, and uses
            ' objcmd as the select command.
            objda = New OleDb.OleDbDataAdapter
            dataset = New DataSet
            objda.SelectCommand = objcmd
            If connection.State = ConnectionState.Closed Then connection.Open()
            objda.Fill(dataset)
            Return dataset
        Catch ex As Exception
            Throw New Exception(ex.Message & "dboperation.filldata()")
        Finally : connection.Close()
        End Try
    End Function
End Class
