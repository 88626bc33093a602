Imports Oracle.DataAccess.Client

''' <summary>
''' Common part of the data classes: the connection and common object that fncInitDB hands in, and
''' the bound-parameter SQL helpers. Parameters are given as name, value, name, value, ...
''' </summary>
Public MustInherit Class clsDataBase
    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB.mclsCommDB

    ''' <summary>Runs a select and returns its rows (an empty table when none).</summary>
    Protected Function fncSelect(ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As DataTable
        Dim dtb As New DataTable
        Using cmd As New OracleCommand(strSQL, mcnnMate)
            subParam(cmd, objPrm)
            Using drd As OracleDataReader = cmd.ExecuteReader()
                For intI As Integer = 0 To drd.FieldCount - 1
                    dtb.Columns.Add(drd.GetName(intI), drd.GetFieldType(intI))
                Next
                Dim objV(drd.FieldCount - 1) As Object
                While drd.Read()
                    drd.GetValues(objV)
                    dtb.Rows.Add(objV)
                End While
            End Using
        End Using
        Return dtb
    End Function

    ''' <summary>The first row of a select, or Nothing.</summary>
    Protected Function fncSelectRow(ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As DataRow
        Dim dtb As DataTable = fncSelect(strSQL, objPrm)
        If dtb.Rows.Count = 0 Then Return Nothing
        Return dtb.Rows(0)
    End Function

    ''' <summary>Runs an insert/update/delete on the given transaction; returns the row count.</summary>
    Protected Function fncExec(ByVal trn As OracleTransaction, ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As Integer
        Using cmd As New OracleCommand(strSQL, mcnnMate)
            cmd.Transaction = trn
            subParam(cmd, objPrm)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Fills a caller's CD/NM table (its columns and key kept) from a select of CD, NM.</summary>
    Protected Function fncFillIndex(ByVal dtb As DataTable, ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As Boolean
        dtb.Clear()
        Try
            For Each drw As DataRow In fncSelect(strSQL, objPrm).Rows
                Dim drwNew As DataRow = dtb.NewRow()
                drwNew("CD") = drw("CD")
                drwNew("NM") = drw("NM")
                dtb.Rows.Add(drwNew)
            Next
            Return dtb.Rows.Count > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Sub subParam(ByVal cmd As OracleCommand, ByVal objPrm() As Object)
        For intI As Integer = 0 To objPrm.Length - 2 Step 2
            cmd.Parameters.Add(CStr(objPrm(intI)), objPrm(intI + 1))
        Next
    End Sub
End Class
