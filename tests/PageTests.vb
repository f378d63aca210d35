Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' Drives the running page (start.sh) over HTTP on the rows of data.sql
Public Class PageTests
    Shared ReadOnly Client As New HttpClient With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}
    ''' <summary>
    ''' InvenID and StaffID are fixed; each test appends its own query, which therefore starts with
    ''' &amp;.
    ''' </summary>
    Const PageUrl As String = "Inventory_TranferAndPrepareOrderDocument.aspx?InvenID=1&StaffID=2"

    Private Shared Function GetPage(query As String) As String
        Return Client.GetStringAsync(PageUrl & query).Result
    End Function

    ' Posts the search button with the six date lists (day, month, year of each) and the page's hidden fields
    Private Shared Function Search(html As String, query As String, docsDate As String(), duesDate As String()) As String
        Dim fields As New Dictionary(Of String, String)
        ' Copies every hidden field whose name starts with two underscores, such as __VIEWSTATE,
        ' so ASP.NET accepts the postback; the pattern relies on name, id and value appearing in
        ' that order.
        For Each m As Match In Regex.Matches(html, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            ' Values are HTML-encoded in the page and must be decoded, since FormUrlEncodedContent
            ' encodes them again.
            fields(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' __EVENTTARGET tells the page which control posted back, so the search button's handler
        ' runs.
        fields("__EVENTTARGET") = "btnSearchBatch"
        Dim parts As String() = {"Day", "Month", "Year"}
        For i As Integer = 0 To 2
            ' Index 0 is day, 1 month, 2 year, as in parts; the Docs lists set the range start and
            ' the Dues lists its end.
            fields("RdoDocs_Ddl" & parts(i)) = docsDate(i)
            fields("RdoDues_Ddl" & parts(i)) = duesDate(i)
        Next
        Return Client.PostAsync(PageUrl & query, New FormUrlEncodedContent(fields)).Result.Content.ReadAsStringAsync().Result
    End Function

    ' Batch ids of the table's links, in order
    Private Shared Function Batches(html As String) As String()
        Return Regex.Matches(html, "PackingManagement\.aspx\?Action=7&DocumentID=(\d+)&").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    Private Shared Function Selected(html As String, list As String) As String
        ' The tempered pattern stops at </select>, so a selection in a later list is never taken;
        ' Singleline lets it cross lines, and no selected option gives an empty string.
        Return Regex.Match(html, "id=""" & list & """>(?:(?!</select>).)*?selected=""selected"" value=""(-?\d+)""", RegexOptions.Singleline).Groups(1).Value
    End Function

    <Fact>
    Sub OpeningListsBatchesOfTypeStatusAndInventoryFromFirstOfMonthToToday()
        Dim html As String = GetPage("&LangID=2&StaffRoleID=2&DocumentTypeID=17")
        Assert.Equal({"11", "12"}, Batches(html))
        Assert.Equal({"1", CStr(Now.Month), CStr(Now.Year)}, {Selected(html, "RdoDocs_DdlDay"), Selected(html, "RdoDocs_DdlMonth"), Selected(html, "RdoDocs_DdlYear")})
        Assert.Equal({CStr(Now.Day), CStr(Now.Month), CStr(Now.Year)}, {Selected(html, "RdoDues_DdlDay"), Selected(html, "RdoDues_DdlMonth"), Selected(html, "RdoDues_DdlYear")})
    End Sub

    <Fact>
    Sub SearchListsPostedRangeTakesDay31AsMonthEndAndMinusOneLeavesTable()
        Dim query As String = "&LangID=2&StaffRoleID=2&DocumentTypeID=17"
        Dim html As String = GetPage(query)
        Dim lastYear As String = CStr(Now.Year - 1)
        ' Days 1 to 10 of month 3 last year give batches 21 and 22; an end day of -1 leaves the
        ' opening table of 11 and 12; a start of day 31 in month 2, taken as that month's last
        ' day, still gives 21 and 22.
        Assert.Equal({"21", "22"}, Batches(Search(html, query, {"1", "3", lastYear}, {"10", "3", lastYear})))
        Assert.Equal({"11", "12"}, Batches(Search(html, query, {"1", "3", lastYear}, {"-1", "3", lastYear})))
        Assert.Equal({"21", "22"}, Batches(Search(html, query, {"31", "2", lastYear}, {"10", "3", lastYear})))
    End Sub

    <Fact>
    Sub BatchLinkSendsOpenerToPackingWithIdShopAndEncodedNumber()
        Dim html As String = GetPage("&LangID=2&StaffRoleID=2&DocumentTypeID=17")
        Assert.Contains("href='PackingManagement.aspx?Action=7&DocumentID=11&DocumentShopID=1&", html)
        ' The batch number RB<11>& appears HTML-encoded in the link text, which follows the script
        ' that closes the popup window.
        Assert.Contains(";window.close();"">RB&lt;11&gt;&amp;</a>", html)
    End Sub

    ' The transfer button's target, as the browser reads its onclick
    Private Shared Function TransferTarget(html As String, button As String) As String
        ' Decoding the whole page first lets the pattern read the onclick as the browser does,
        ' taking its first single-quoted string.
        Return Regex.Match(WebUtility.HtmlDecode(html), "id=""" & button & """ type=""button"" onclick=""[^']*'([^']*)'").Groups(1).Value
    End Function

    <Fact>
    Sub TransferButtonSendsOpenerWithDocumentTypeOfPage()
        ' Request type 17 leads to transfer type 3; type 1002 leads to 1000 on
        ' TransferDocument.aspx with Action=4.
        Assert.Contains("&DocumentTypeID=3&RequestDocumentTypeID=17&", TransferTarget(GetPage("&StaffRoleID=2&DocumentTypeID=17"), "btnTranferDocument"))
        Dim target As String = TransferTarget(GetPage("&StaffRoleID=2&DocumentTypeID=1002"), "btnTranferDocument")
        Assert.StartsWith("TransferDocument.aspx?Action=4&", target)
        Assert.Contains("&DocumentTypeID=1000&RequestDocumentTypeID=1002&", target)
    End Sub

    <Fact>
    Sub TransferWithCostButtonOnlyForRoleWithPermission15119()
        Dim target As String = TransferTarget(GetPage("&StaffRoleID=2&DocumentTypeID=17"), "btnTranferDocumentWithCost")
        Assert.StartsWith("TransferWithCostDocument.aspx?Action=4&", target)
        Assert.Contains("&DocumentTypeID=46&", target)
        Assert.DoesNotContain("btnTranferDocumentWithCost", GetPage("&StaffRoleID=3&DocumentTypeID=17"))
    End Sub

    <Fact>
    Sub TextsFollowLangIdAndDefaultToEnglish()
        Dim thai As String = GetPage("&LangID=1&StaffRoleID=2&DocumentTypeID=17")
        Assert.Contains(">โอนสินค้า</button>", thai)
        Assert.Contains("<span id=""lh4"">วันที่</span>", thai)
        Assert.Contains("<option value=""1"">มกราคม</option>", thai)
        ' LangID 2 and the non-numeric x both fall back to English.
        For Each english As String In {GetPage("&LangID=2&StaffRoleID=2&DocumentTypeID=17"), GetPage("&LangID=x&StaffRoleID=2&DocumentTypeID=17")}
            Assert.Contains(">Transfer document</button>", english)
            Assert.Contains("<span id=""lh4"">Batch date</span>", english)
            Assert.Contains("<option value=""1"">January</option>", english)
        Next
    End Sub
End Class
