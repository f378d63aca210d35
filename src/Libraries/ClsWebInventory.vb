Imports System.Globalization
Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl

Namespace ClsWebInventory

    ''' <summary>
    ''' Holds one row read by InventoryDefault: a shop's id and name.
    ''' </summary>
    Public Class Shop_Data
        Public Property ShopID As Integer
        Public Property ShopName As String
    End Class

    ''' <summary>
    ''' One dropdown option; Value -1 marks the leading label item, while the real days, months and
    ''' years are all positive.
    ''' </summary>
    Public Class DropDownListDate_Data
        Public Property Text As String
        Public Property Value As Integer
    End Class

    Public Class Shops

        ' Inventories that the staff role may use; a database error goes to errorMessage
        Public Shared Sub InventoryDefault(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection, ByVal staffRoleID As Integer,
                                           ByRef listShopData As List(Of Shop_Data), ByRef errorMessage As String)
            ' Only MySqlException is caught; any other exception, such as a failed cast of a row
            ' value, leaves this method, and rows read before a failure stay in the list.
            Try
                Using objCmd As New MySqlCommand("SELECT s.ShopID, s.ShopName FROM shop_data s INNER JOIN staffroleshop r ON r.ShopID=s.ShopID" &
                                                 " WHERE r.StaffRoleID=@StaffRoleID ORDER BY s.ShopID", objCnn)
                    objCmd.Parameters.AddWithValue("@StaffRoleID", staffRoleID)
                    Using objReader As MySqlDataReader = objCmd.ExecuteReader()
                        While objReader.Read()
                            ' Rows are appended, not replaced, so listShopData must already exist
                            ' and keeps whatever it held; the ORDER BY puts the new rows in
                            ' ascending ShopID order.
                            listShopData.Add(New Shop_Data With {.ShopID = CInt(objReader("ShopID")), .ShopName = CStr(objReader("ShopName"))})
                        End While
                    End Using
                End Using
            Catch ex As MySqlException
                ' errorMessage is set only here, so on success it keeps the value the caller
                ' passed in.
                errorMessage = ex.Message
            End Try
        End Sub

        Public Class DropDownListDate

            ' LangID 1 is Thai, any other English
            Private Shared Function FirstItem(ByVal langID As Integer, ByVal thaiText As String, ByVal englishText As String) As List(Of DropDownListDate_Data)
                Dim selList As New List(Of DropDownListDate_Data)
                ' Every list starts with this label item, so the real entries begin at index 1.
                selList.Add(New DropDownListDate_Data With {.Text = If(langID = 1, thaiText, englishText), .Value = -1})
                Return selList
            End Function

            Public Shared Function Year(ByVal langID As Integer, ByVal yearCount As Integer) As List(Of DropDownListDate_Data)
                Dim selList As List(Of DropDownListDate_Data) = FirstItem(langID, "ปี", "Year")
                ' Counts back from the current year Y, oldest first: yearCount 3 gives Y-2, Y-1,
                ' Y; yearCount 0 or less makes the start pass the end, leaving only the label
                ' item.
                For i As Integer = Now.Year - yearCount + 1 To Now.Year
                    selList.Add(New DropDownListDate_Data With {.Text = CStr(i), .Value = i})
                Next
                Return selList
            End Function

            Public Shared Function Month(ByVal langID As Integer) As List(Of DropDownListDate_Data)
                Dim selList As List(Of DropDownListDate_Data) = FirstItem(langID, "เดือน", "Month")
                ' Mono's th-TH culture holds no month names
                Dim thaiMonths As String() = {"มกราคม", "กุมภาพันธ์", "มีนาคม", "เมษายน", "พฤษภาคม", "มิถุนายน",
                                              "กรกฎาคม", "สิงหาคม", "กันยายน", "ตุลาคม", "พฤศจิกายน", "ธันวาคม"}
                For i As Integer = 1 To 12
                    ' Value is the month number 1 to 12, while the zero-based Thai array is read
                    ' at i-1, so month 1 shows the first name.
                    selList.Add(New DropDownListDate_Data With {.Text = If(langID = 1, thaiMonths(i - 1), CultureInfo.InvariantCulture.DateTimeFormat.GetMonthName(i)), .Value = i})
                Next
                Return selList
            End Function

            Public Shared Function Day(ByVal langID As Integer) As List(Of DropDownListDate_Data)
                Dim selList As List(Of DropDownListDate_Data) = FirstItem(langID, "วัน", "Day")
                ' All 31 days are offered whatever the month; nothing here checks a day against a
                ' month's length.
                For i As Integer = 1 To 31
                    selList.Add(New DropDownListDate_Data With {.Text = CStr(i), .Value = i})
                Next
                Return selList
            End Function
        End Class
    End Class

End Namespace
