Option Explicit On

Imports System.Data.SqlClient



''' <summary>
''' Turns the xMAX column of a query's first row into the next code number, for example 41 gives 42,
''' or returns 1 when the query comes back with no rows.
''' </summary>
Module MOD_TABLES
    Public Function TableMaxCodeCount(ByVal tsql As String) As Integer
        Dim tResult As Integer = 0
        Dim dt As DataTable = CustomSelectQuery(tsql)

        If dt.Rows.Count = 0 Then
            Return 1
        Else
            tResult = CInt(dt.Rows(0).Item("xMAX").ToString)

            Return tResult + 1
        End If
    End Function
End Module
