''' <summary>
''' Adds, updates, deletes and looks up name/value rows of a setting table, and reads name/value
''' rows of a template table, all through OleDb commands. Every method first builds a fresh
''' dboperation into dbobj. It uses the settings database under TashtarPath when that is set and the
''' default connection otherwise, so TashtarPath must be assigned before calling. Blank text
''' arguments are sent as DBNull. The write methods catch errors, keep the message in m_Error and
''' return a failure value, while the two readers rethrow.
''' </summary>
Public Class cls_ivariables

    Public TashtarPath As String = ""
    Private dbobj As dboperation
    ''' <summary>
    ''' Message of the most recent failure in a write method; it is not cleared when a later call
    ''' succeeds.
    ''' </summary>
    Public m_Error As String

    Public Function AddVariable(ByVal variable As String, ByVal variableValue As String, ByVal sourceName As String) As String
        Try
            If TashtarPath = "" Then
                dbobj = New dboperation()
            Else
                dbobj = New dboperation(TashtarPath)
            End If

            dbobj.objcmd.CommandType = CommandType.Text

            dbobj.objcmd.CommandText = "INSERT INTO setting(variable, variableValue, sourceName) VALUES (@variable, @variableValue, @sourceName)"
            ' OleDb binds parameters by position, not by name, so they are added in the same order
            ' as the placeholders in the INSERT text. A null or empty argument is stored as NULL.
            dbobj.objcmd.Parameters.AddWithValue("@variable", IIf(variable = "" Or variable Is Nothing, DBNull.Value, Mmdl.FixString(variable)))
            dbobj.objcmd.Parameters.AddWithValue("@variableValue", IIf(variableValue = "" Or variableValue Is Nothing, DBNull.Value, variableValue))
            dbobj.objcmd.Parameters.AddWithValue("@sourceName", IIf(sourceName = "" Or sourceName Is Nothing, DBNull.Value, Mmdl.FixString(sourceName)))

            dbobj.ExecuteQuery()
        Catch ex As Exception
            m_Error = ex.Message
            Return "-1"
        End Try
        ' Success comes back as the text "1" because the integer converts to the declared String
        ' type; failure comes back as "-1" with the reason in m_Error.
        Return 1
    End Function

    Function updateVariable(ByVal variable As String, ByVal variableValue As String, ByVal sourceName As String) As String
        Try
            If TashtarPath = "" Then
                dbobj = New dboperation()
            Else
                dbobj = New dboperation(TashtarPath)
            End If

            dbobj.objcmd.CommandType = CommandType.Text

            dbobj.objcmd.CommandText = "UPDATE setting SET variableValue=@variableValue WHERE variable=@variable and sourceName=@sourceName"
            ' Added in placeholder order, the SET value first and then the two WHERE keys, because
            ' OleDb matches by position. A blank key becomes NULL, and an equality with NULL
            ' matches no row, so nothing is updated.
            dbobj.objcmd.Parameters.AddWithValue("@variableValue", IIf(variableValue = "" Or variableValue Is Nothing, DBNull.Value, variableValue))
            dbobj.objcmd.Parameters.AddWithValue("@variable", IIf(variable = "" Or variable Is Nothing, DBNull.Value, Mmdl.FixString(variable)))
            dbobj.objcmd.Parameters.AddWithValue("@sourceName", IIf(sourceName = "" Or sourceName Is Nothing, DBNull.Value, Mmdl.FixString(sourceName)))

            ' Returns ExecuteQuery's text: the first column of the first returned row, or "-1"
            ' when there is none.
            Return dbobj.ExecuteQuery()
        Catch ex As Exception
            m_Error = ex.Message
            Return "-1"
        End Try
    End Function

    ''' <summary>
    ''' Reports the outcome as the text of a Boolean, "True" or "False", since the Boolean return
    ''' values convert to the declared String type.
    ''' </summary>
    Function deleteVariablebyId(ByVal Id As String) As String
        Try
            If TashtarPath = "" Then
                dbobj = New dboperation()
            Else
                dbobj = New dboperation(TashtarPath)
            End If

            dbobj.objcmd.CommandType = CommandType.Text

            dbobj.objcmd.CommandText = "DELETE FROM setting WHERE Id=@Id"
            dbobj.objcmd.Parameters.AddWithValue("@Id", IIf(Id = "" Or Id Is Nothing, DBNull.Value, Id))

            dbobj.ExecuteQuery()
        Catch ex As Exception
            m_Error = ex.Message
            Return False
        End Try
        Return True
    End Function

    Public Function deleteVariableby(ByVal variable As String, ByVal sourceName As String) As Boolean
        Try
            If TashtarPath = "" Then
                dbobj = New dboperation()
            Else
                dbobj = New dboperation(TashtarPath)
            End If

            dbobj.objcmd.CommandType = CommandType.Text

            dbobj.objcmd.CommandText = "DELETE FROM setting WHERE variable=@variable and sourceName=@sourceName"
            dbobj.objcmd.Parameters.AddWithValue("@variable", IIf(variable = "" Or variable Is Nothing, DBNull.Value, Mmdl.FixString(variable)))
            dbobj.objcmd.Parameters.AddWithValue("@sourceName", IIf(sourceName = "" Or sourceName Is Nothing, DBNull.Value, Mmdl.FixString(sourceName)))

            dbobj.ExecuteQuery()
        Catch ex As Exception
            m_Error = ex.Message
            ' False means the delete threw; a delete that matched no rows still returns True.
            Return False
        End Try
        Return True
    End Function

    Public Function getVariable(ByVal variable As String, ByVal sourceName As String) As Dictionary(Of String, String)
        Try
            If TashtarPath = "" Then
                dbobj = New dboperation()
            Else
                dbobj = New dboperation(TashtarPath)
            End If

            dbobj.objcmd.CommandType = CommandType.Text
            ' Each condition in the query text is true for every row when its parameter is NULL,
            ' so a blank argument leaves that column unfiltered.
            dbobj.objcmd.CommandText = "select Id, variable, variableValue, sourceName FROM setting WHERE (@variable Is NULL OR variable=@variable) and (@sourceName Is NULL OR sourceName=@sourceName)"
            dbobj.objcmd.Parameters.AddWithValue("@variable", IIf(variable = "" Or variable Is Nothing, DBNull.Value, Mmdl.FixString(variable)))
            dbobj.objcmd.Parameters.AddWithValue("@sourceName", IIf(sourceName = "" Or sourceName Is Nothing, DBNull.Value, Mmdl.FixString(sourceName)))

            ' ExecuteReader needs an open connection; the Finally block closes it again whether
            ' the read succeeds or fails.
            If dbobj.objcmd.Connection.State = ConnectionState.Closed Then
                dbobj.objcmd.Connection.Open()
            End If

            Dim dr As OleDb.OleDbDataReader
            dr = dbobj.objcmd.ExecuteReader()
            Dim result As Dictionary(Of String, String) = New Dictionary(Of String, String)

            While dr.Read
                ' Maps each variable to its value, with NULL read as an empty string; rows (color,
                ' red) and (size, 10) give {color: red, size: 10}. A repeated variable makes Add
                ' throw.
                result.Add(dr("variable").ToString(), dr("variableValue").ToString())
            End While
            Return result
        Catch ex As Exception
            ' Rethrown with only the message, so the caller loses the original exception type and
            ' stack trace.
            Throw New Exception(ex.Message)
        Finally
            dbobj.objcmd.Connection.Close()
        End Try
    End Function

    Public Function getTemplate(ByVal templateName As String) As Dictionary(Of String, String)
        Try
            If TashtarPath = "" Then
                dbobj = New dboperation()
            Else
                dbobj = New dboperation(TashtarPath)
            End If

            dbobj.objcmd.CommandType = CommandType.Text
            ' Same pattern as getVariable over the template table; a blank templateName returns
            ' rows of every template, keyed by variable.
            dbobj.objcmd.CommandText = "select Id, variable, variableValue FROM template WHERE (@templateName Is NULL OR templateName=@templateName)"
            dbobj.objcmd.Parameters.AddWithValue("@templateName", IIf(templateName = "" Or templateName Is Nothing, DBNull.Value, Mmdl.FixString(templateName)))

            If dbobj.objcmd.Connection.State = ConnectionState.Closed Then
                dbobj.objcmd.Connection.Open()
            End If

            Dim dr As OleDb.OleDbDataReader
            dr = dbobj.objcmd.ExecuteReader()
            Dim result As Dictionary(Of String, String) = New Dictionary(Of String, String)

            While dr.Read
                result.Add(dr("variable").ToString(), dr("variableValue").ToString())
            End While
            Return result
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            dbobj.objcmd.Connection.Close()
        End Try
    End Function

End Class
