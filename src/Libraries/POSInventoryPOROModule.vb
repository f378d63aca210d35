Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl

Namespace POSInventoryPOROModule

    Public Class RequestAndPrepareBatch_Data
    End Class

    Public Class SearchDocumentResult_Data
    End Class

    ''' <summary>
    ''' One requestbatch row as returned by Batch_SearchRequestBatch, with BatchID and ShopID
    ''' carried as DocumentBatchID and DocumentShopID.
    ''' </summary>
    Public Class SearchDocumentBatchResult_Data
        Public Property DocumentBatchID As Integer
        Public Property DocumentShopID As Integer
        Public Property BatchNumber As String
        Public Property BatchDate As Date
        Public Property BatchNote As String
    End Class

    Public Class POSInventoryPOROModule
        ''' <summary>
        ''' The only constructor argument kept; every query here runs on it, so it must be open
        ''' before a method is called.
        ''' </summary>
        Dim objCnn As MySqlConnection

        Public Sub New(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection, ByVal staffID As Integer, ByVal invID As Integer, ByVal langID As Integer)
            Me.objCnn = objCnn
        End Sub

        ' Batches of the document type whose status is in docStatusList and shop in inventoryIDList (comma lists),
        ' dated from startDate to the end of endDate, by date
        Public Function Batch_SearchRequestBatch(ByVal documentTypeID As Integer, ByVal docStatusList As String, ByVal startDate As Date, ByVal endDate As Date,
                                                 ByVal inventoryIDList As String, ByVal isSearch As Boolean, ByVal swhSearch As Boolean) As List(Of SearchDocumentBatchResult_Data)
            Dim listBatch As New List(Of SearchDocumentBatchResult_Data)
            ' FIND_IN_SET matches a value against a comma list with no spaces: "1,2" matches
            ' ShopID 2 but "1, 2" does not, and an empty list matches nothing.
            Dim strSQL As String = "SELECT BatchID, ShopID, BatchNumber, BatchDate, BatchNote FROM requestbatch" &
                " WHERE DocumentTypeID=@DocumentTypeID AND FIND_IN_SET(BatchStatus, @StatusList) > 0 AND FIND_IN_SET(ShopID, @ShopList) > 0" &
                " AND BatchDate >= @StartDate AND BatchDate < @EndDate ORDER BY BatchDate, BatchID"
            ' The Using blocks close the reader and command, which matters because MySQL Connector
            ' allows one open reader per connection.
            Using objCmd As New MySqlCommand(strSQL, objCnn)
                objCmd.Parameters.AddWithValue("@DocumentTypeID", documentTypeID)
                objCmd.Parameters.AddWithValue("@StatusList", docStatusList)
                objCmd.Parameters.AddWithValue("@ShopList", inventoryIDList)
                objCmd.Parameters.AddWithValue("@StartDate", startDate.Date)
                ' The range is half-open: start day 1 and end day 10 give BatchDate from day 1 at
                ' midnight up to but not including day 11, so times late on day 10 still count; an
                ' end before the start returns nothing.
                objCmd.Parameters.AddWithValue("@EndDate", endDate.Date.AddDays(1))
                Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                    While objReader.Read()
                        Dim batchData As New SearchDocumentBatchResult_Data
                        batchData.DocumentBatchID = CInt(objReader("BatchID"))
                        batchData.DocumentShopID = CInt(objReader("ShopID"))
                        batchData.BatchNumber = CStr(objReader("BatchNumber"))
                        batchData.BatchDate = CDate(objReader("BatchDate"))
                        batchData.BatchNote = CStr(objReader("BatchNote"))
                        listBatch.Add(batchData)
                    End While
                End Using
            End Using
            ' No matching rows gives an empty list, never Nothing.
            Return listBatch
        End Function
    End Class

End Namespace
