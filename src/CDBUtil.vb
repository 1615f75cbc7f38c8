Imports System.Configuration
Imports MySql.Data.MySqlClient

Namespace POSMySQL.POSControl
    Public Class CDBUtil
        ''' <summary>
        ''' Returns an already opened connection built from the POSMySQL config entry; the caller
        ''' owns it and closes it.
        ''' </summary>
        Public Function EstablishConnection() As MySqlConnection
            Dim objCnn As New MySqlConnection(ConfigurationManager.ConnectionStrings("POSMySQL").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

        Public Function List(ByVal strSQL As String, ByVal objCnn As MySqlConnection) As DataTable
            Dim tblData As New DataTable
            Using adpData As New MySqlDataAdapter(strSQL, objCnn)
                ' Fill runs the query on the caller's open connection and loads every returned
                ' row.
                adpData.Fill(tblData)
            End Using
            Return tblData
        End Function
    End Class
End Namespace
