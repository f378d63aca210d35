Imports System.Configuration
Imports MySql.Data.MySqlClient

Namespace POSMySQL.POSControl

    ''' <summary>
    ''' Opens the site's database connection and runs plain SQL into a DataTable.
    ''' </summary>
    Public Class CDBUtil

        ' Opens the connection named POSMySQL in Web.config
        Public Function EstablishConnection() As MySqlConnection
            ' If Web.config has no POSMySQL entry, the lookup yields Nothing and reading
            ' ConnectionString throws; the caller owns the opened connection and must close it.
            Dim objCnn As New MySqlConnection(ConfigurationManager.ConnectionStrings("POSMySQL").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

        Public Function List(ByVal sqlStatement As String, ByVal objCnn As MySqlConnection) As DataTable
            Dim dtResult As New DataTable
            ' The statement runs as given, with no parameters; Fill opens a closed connection
            ' itself and closes it again afterwards.
            Using objAdapter As New MySqlDataAdapter(sqlStatement, objCnn)
                objAdapter.Fill(dtResult)
            End Using
            Return dtResult
        End Function
    End Class

    Public Class FormatClass
        ''' <summary>
        ''' These empty defaults stay in place when formatparam has no row for the language.
        ''' </summary>
        Public Property DateFormat As String = ""
        Public Property NumberFormat As String = ""
    End Class

    Public Class UtilityFunction

        ' Fills formatObject with the display formats of the language
        Public Sub FormatParam(ByVal formatObject As FormatClass, ByVal langID As Integer, ByVal objCnn As MySqlConnection)
            Using objCmd As New MySqlCommand("SELECT DateFormat, NumberFormat FROM formatparam WHERE LangID=@LangID", objCnn)
                objCmd.Parameters.AddWithValue("@LangID", langID)
                Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                    ' Only the first matching row is used; no row leaves formatObject unchanged.
                    If objReader.Read() Then
                        formatObject.DateFormat = CStr(objReader("DateFormat"))
                        formatObject.NumberFormat = CStr(objReader("NumberFormat"))
                    End If
                End Using
            End Using
        End Sub
    End Class

End Namespace
