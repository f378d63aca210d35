Imports System

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text
Imports System.Globalization

Imports MySql.Data.MySqlClient

Imports POSMySQL.POSControl
Imports POSInventoryPOROModule
Imports pRoMiSeLanguage
Imports ClsWebInventory

Partial Class Inventory_TranferAndPrepareOrderDocument
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The connection is opened at the start of Page_Load and closed in Page_Unload, so every
    ''' database call in this page runs between those two events on this one connection.
    ''' </summary>
    Dim objDB As New POSMySQL.POSControl.CDBUtil
    Dim objCnn As New MySqlConnection
    Dim xUtilsFunc As New POSMySQL.POSControl.UtilityFunction
    Dim formatObject As New POSMySQL.POSControl.FormatClass
    Dim Zero As Decimal = 0D

    Dim docData As New RequestAndPrepareBatch_Data
    ''' <summary>
    ''' Built in Page_Load only after InvId, staffID and langID have their final values for the
    ''' request; SearchDocument calls it to run the batch query.
    ''' </summary>
    Dim objInv As POSInventoryPOROModule.POSInventoryPOROModule

    ''' <summary>
    ''' Replaced with an en-US culture in Page_Load before any formatting work runs.
    ''' </summary>
    Dim InvC As CultureInfo = CultureInfo.InvariantCulture
    ''' <summary>
    ''' InvId, staffID, langID, staffRoleID, pageDocumentTypeID and RequestDocumentTypeID hold
    ''' defaults that the matching query string values override in Page_Load.
    ''' </summary>
    Dim InvId As Integer = 1
    Dim toInvID As Integer = 0
    Dim langID As Integer = 2
    Dim staffID As Integer = 2
    Dim staffRoleID As Integer = 2
    Dim ListLangData As New List(Of Language_Data)
    ''' <summary>
    ''' Query string suffix carrying language, staff, role, document types, inventory and
    ''' head/branch flag; ShowReport appends it to every batch link so the target page gets the same
    ''' context.
    ''' </summary>
    Dim pms_url As String = ""
    Dim msgSave As String = "", msgApprove As String = "", msgCancel As String = "", msgDelete As String = ""
    Dim pageDocumentTypeID As Integer = 17
    Dim RequestDocumentTypeID As Integer = 17
    ''' <summary>
    ''' 0 when InvenID is 1 and 1 for any other inventory, then added to pms_url.
    ''' </summary>
    Dim headHQOrBranch As Integer = 0
    Dim checkConHQ As Boolean = True
    Dim IPServer As String = ""
    Dim DBName As String = ""
    Dim p1 As String
    Dim p2 As String
    Dim p3 As String
    Dim p4 As String

#Region "   Property Page"

#End Region

#Region "   Focus Control"
    ''' <summary>
    ''' -1 marks no field; 0 to 6 number the entry fields in order.
    ''' </summary>
    Enum FocusControl
        Initail = -1
        Code = 0
        Amount = 1
        Price = 2
        Unit = 3
        Discount = 4
        isDiscount = 5
        VAT = 6
    End Enum
#End Region

#Region "   Page Event"

    ''' <summary>
    ''' Query values are read first because the inventory module, the language labels and the button
    ''' scripts all depend on them; the dropdowns and the first search are set up only on the first
    ''' request.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        objCnn = objDB.EstablishConnection

        ' A missing or non-numeric value leaves the field at its default, so for example
        ' LangID=abc keeps langID at 2.
        If (Request.QueryString("LangID") IsNot Nothing And IsNumeric(Request.QueryString("LangID"))) Then
            langID = CInt(Request.QueryString("LangID"))
        End If
        If (Request.QueryString("StaffID") IsNot Nothing And IsNumeric(Request.QueryString("StaffID"))) Then
            staffID = CInt(Request.QueryString("StaffID"))
        End If
        If (Request.QueryString("StaffRoleID") IsNot Nothing And IsNumeric(Request.QueryString("StaffRoleID"))) Then
            staffRoleID = CInt(Request.QueryString("StaffRoleID"))
        End If

        If (Request.QueryString("DocumentTypeID") IsNot Nothing And IsNumeric(Request.QueryString("DocumentTypeID"))) Then
            pageDocumentTypeID = CInt(Request.QueryString("DocumentTypeID"))
        End If

        If (Request.QueryString("RequestDocumentTypeID") IsNot Nothing And IsNumeric(Request.QueryString("RequestDocumentTypeID"))) Then
            RequestDocumentTypeID = CInt(Request.QueryString("RequestDocumentTypeID"))
        End If

        ' headHQOrBranch is appended further down, once InvenID has been checked; InvenID goes
        ' through ScriptUrlValue because this string ends up inside a single-quoted script in the
        ' links.
        pms_url = "&LangID=" & langID _
            & "&StaffID=" & staffID _
            & "&StaffRoleID=" & staffRoleID _
            & "&DocumentTypeID=" & pageDocumentTypeID _
            & "&RequestDocumentTypeID=" & RequestDocumentTypeID _
            & "&InvenID=" & ScriptUrlValue(Request.QueryString("InvenID"))

        Dim t_ErrorMessage As String = ""

        ' Check All Shops
        Dim listShopData As New List(Of ClsWebInventory.Shop_Data)
        ClsWebInventory.Shops.InventoryDefault(objDB, objCnn, staffRoleID, listShopData, t_ErrorMessage)

        ' End Check All Shops
        InvId = CInt(Request.QueryString("InvenID"))
        ' Check Head HQ or Branch
        If CDbl(Request.QueryString("InvenID")) = 1 Then
            headHQOrBranch = 0  ' Head HQ
        Else
            headHQOrBranch = 1  ' Branch
        End If
        ' End Check Head HQ or Branch
        pms_url &= "&headHQOrBranch=" & headHQOrBranch

        docData = New RequestAndPrepareBatch_Data
        ' Created after InvId and staffID are final, because the module is given them at
        ' construction.
        objInv = New POSInventoryPOROModule.POSInventoryPOROModule(objDB, objCnn, staffID, InvId, langID)

        SetLanguage()
        xUtilsFunc.FormatParam(formatObject, langID, objCnn)

        ' Overrides the invariant culture set on the field.
        InvC = New CultureInfo("en-US")
        Dim Js As String = ""
        Dim params As String = ""
        Dim dtCheckStaffPermission As New DataTable
        ' Document types 17, 502 and 506 share one branch, and 1002 has its own; for any other
        ' type neither button gets an onclick script and the cost button stays visible.
        Select Case pageDocumentTypeID
            Case 17, 502, 506
                ' สำหรับการโอนสินค้า (แบบไม่มีราคา) ส่งให้สาขา
                params = "&DocumentTypeID=3&RequestDocumentTypeID=" & pageDocumentTypeID
                ' The script sends the opener window to the transfer page in Action 4 for the
                ' current document and then closes this popup; each value taken from the query
                ' string is encoded so that it stays inside the single-quoted URL literal.
                Js = "javascript:window.parent.opener.document.location.href='TransferDocument.aspx?Action=4&DocumentID=" & ScriptUrlValue(Request.QueryString("DocumentId")) & "&DocumentShopID=" & ScriptUrlValue(Request.QueryString("DocumentShopID")) & "&DocumentStatus=" & ScriptUrlValue(Request.QueryString("DocumentStatus")) & "&RefDocumentShopID=" & ScriptUrlValue(Request.QueryString("RefDocumentShopID")) & "&LangID=" & langID & "&StaffID=" & staffID & "&StaffRoleID=" & staffRoleID & params & "&InvenID=" & ScriptUrlValue(Request.QueryString("InvenID")) & "';window.close();"

                btnTranferDocument.Attributes.Add("onclick", Js)

                ' params is reassigned so the with-cost button sends document type 46 while still
                ' carrying the page's own type as RequestDocumentTypeID.
                params = "&DocumentTypeID=46&RequestDocumentTypeID=" & pageDocumentTypeID

                ' Permission item 15119: any matching row for the staff role wires up the
                ' with-cost button, and no row hides it.
                dtCheckStaffPermission = objDB.List("SELECT * FROM staffpermission WHERE permissionitemid=15119 AND staffroleid=" & staffRoleID, objCnn)
                If dtCheckStaffPermission.Rows.Count > 0 Then
                    Js = "javascript:window.parent.opener.document.location.href='TransferWithCostDocument.aspx?Action=4&DocumentID=" & ScriptUrlValue(Request.QueryString("DocumentId")) & "&DocumentShopID=" & ScriptUrlValue(Request.QueryString("DocumentShopID")) & "&DocumentStatus=" & ScriptUrlValue(Request.QueryString("DocumentStatus")) & "&RefDocumentShopID=" & ScriptUrlValue(Request.QueryString("RefDocumentShopID")) & "&LangID=" & langID & "&StaffID=" & staffID & "&StaffRoleID=" & staffRoleID & params & "&InvenID=" & ScriptUrlValue(Request.QueryString("InvenID")) & "';window.close();"

                    btnTranferDocumentWithCost.Attributes.Add("onclick", Js)
                Else
                    btnTranferDocumentWithCost.Visible = False
                End If
            Case 1002
                ' สำหรับการเตรียมสินค้า (แบบไม่มีราคา) ส่งให้สาขา
                params = "&DocumentTypeID=1000&RequestDocumentTypeID=" & pageDocumentTypeID
                Js = "javascript:window.parent.opener.document.location.href='TransferDocument.aspx?Action=4&DocumentID=" & ScriptUrlValue(Request.QueryString("DocumentId")) & "&DocumentShopID=" & ScriptUrlValue(Request.QueryString("DocumentShopID")) & "&DocumentStatus=" & ScriptUrlValue(Request.QueryString("DocumentStatus")) & "&RefDocumentShopID=" & ScriptUrlValue(Request.QueryString("RefDocumentShopID")) & "&LangID=" & langID & "&StaffID=" & staffID & "&StaffRoleID=" & staffRoleID & params & "&InvenID=" & ScriptUrlValue(Request.QueryString("InvenID")) & "';window.close();"

                btnTranferDocument.Attributes.Add("onclick", Js)

                params = "&DocumentTypeID=46&RequestDocumentTypeID=" & pageDocumentTypeID
                dtCheckStaffPermission = objDB.List("SELECT * FROM staffpermission WHERE permissionitemid=15119 AND staffroleid=" & staffRoleID, objCnn)
                If dtCheckStaffPermission.Rows.Count > 0 Then
                    Js = "javascript:window.parent.opener.document.location.href='TransferWithCostDocument.aspx?Action=4&DocumentID=" & ScriptUrlValue(Request.QueryString("DocumentId")) & "&DocumentShopID=" & ScriptUrlValue(Request.QueryString("DocumentShopID")) & "&DocumentStatus=" & ScriptUrlValue(Request.QueryString("DocumentStatus")) & "&RefDocumentShopID=" & ScriptUrlValue(Request.QueryString("RefDocumentShopID")) & "&LangID=" & langID & "&StaffID=" & staffID & "&StaffRoleID=" & staffRoleID & params & "&InvenID=" & ScriptUrlValue(Request.QueryString("InvenID")) & "';window.close();"

                    btnTranferDocumentWithCost.Attributes.Add("onclick", Js)
                Else
                    btnTranferDocumentWithCost.Visible = False
                End If
        End Select

        ' On postbacks the dropdowns keep the user's choices through view state, so they are
        ' filled and defaulted only here.
        If Not Page.IsPostBack Then

            ShowYear(0)
            RdoDocs_DdlYear.SelectedValue = Now.Year

            ShowDueYear()
            RdoDues_DdlYear.SelectedValue = Now.Year

            ShowMonth(0)
            RdoDocs_DdlMonth.SelectedValue = Now.Month

            ShowDueMonth()
            RdoDues_DdlMonth.SelectedValue = Now.Month


            ShowDay(0)
            ' Start date defaults to the first of the current month, and end date to today.
            RdoDocs_DdlDay.SelectedValue = 1

            ShowDueDay()
            RdoDues_DdlDay.SelectedValue = Now.Day

            Dim vRetID As String() = New String(2) {}
            Dim DuesDate As Date
            Dim DocsDate As Date

            'Check Date search
            If CDbl(RdoDocs_DdlYear.SelectedValue) > -1 And CDbl(RdoDocs_DdlMonth.SelectedValue) > -1 And CDbl(RdoDocs_DdlDay.SelectedValue) > -1 And CDbl(RdoDues_DdlYear.SelectedValue) > -1 And CDbl(RdoDues_DdlMonth.SelectedValue) > -1 And CDbl(RdoDues_DdlDay.SelectedValue) > -1 Then
                ' The days here need no clamping: day 1 and today's day always exist in the
                ' current month.
                DocsDate = New Date(CInt(RdoDocs_DdlYear.SelectedValue), CInt(RdoDocs_DdlMonth.SelectedValue), CInt(RdoDocs_DdlDay.SelectedValue))
                DuesDate = New Date(CInt(RdoDues_DdlYear.SelectedValue), CInt(RdoDues_DdlMonth.SelectedValue), CInt(RdoDues_DdlDay.SelectedValue))
                'doc_type, doc_status, start_date, end_date
                SearchDocument(Me.pageDocumentTypeID, 1, DocsDate, DuesDate)
            End If
        End If
    End Sub

#End Region

#Region "   Set Language"

    ''' <summary>
    ''' Loads labels from Resources\Language02.xml in three groups under 10018: group 1 holds the
    ''' buttons, group 2 the lb labels and group 3 the lh headers, each picked by position in the
    ''' list. Positions 1 of group 2 and 2 of group 3 are not used. Any exception, such as a missing
    ''' file or a list shorter than expected, is caught and leaves the remaining controls with their
    ''' markup text.
    ''' </summary>
    Sub SetLanguage()
        Try
            Dim cInd As Integer = 0
            Dim fName As String = "Language02.xml"
            Dim fPath As String = Request.PhysicalApplicationPath
            fPath += "\Resources\"
            fPath += fName

            ListLangData = pRoMiSeLanguage.pRoMiSeLanguage.ListLangInfo(10018, 1, -1, langID, fPath)
            btnTranferDocument.InnerText = ListLangData(0).Lang
            btnSearchBatch.InnerText = ListLangData(1).Lang
            btnTranferDocumentWithCost.InnerHtml = ListLangData(2).Lang


            ListLangData = pRoMiSeLanguage.pRoMiSeLanguage.ListLangInfo(10018, 2, -1, langID, fPath)
            lb1.Text = ListLangData(0).Lang
            lb3.Text = ListLangData(2).Lang
            lb4.Text = ListLangData(3).Lang

            ListLangData = pRoMiSeLanguage.pRoMiSeLanguage.ListLangInfo(10018, 3, -1, langID, fPath)
            lh1.Text = ListLangData(0).Lang
            lh2.Text = ListLangData(1).Lang
            lh4.Text = ListLangData(3).Lang
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "   Dropdown List Date"

    ''' <summary>
    ''' selYear 0 lists every year that Shops.DropDownListDate.Year returns; any other value adds
    ''' only the matching entry, or nothing when no entry matches.
    ''' </summary>
    Sub ShowYear(ByVal selYear As Integer)

        RdoDocs_DdlYear.Items.Clear()

        Dim selList As List(Of DropDownListDate_Data) = Shops.DropDownListDate.Year(langID, 3)
        If selList.Count > 0 Then
            Dim objI As ListItem
            If selYear = 0 Then
                For i As Integer = 0 To selList.Count - 1
                    objI = New ListItem
                    objI.Text = selList(i).Text
                    objI.Value = selList(i).Value
                    RdoDocs_DdlYear.Items.Add(objI)
                Next
            Else
                For i As Integer = 0 To selList.Count - 1
                    If selYear = selList(i).Value Then
                        objI = New ListItem
                        objI.Text = selList(i).Text
                        objI.Value = selList(i).Value
                        RdoDocs_DdlYear.Items.Add(objI)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same source as ShowYear, but it always lists every year, for the end-date dropdown.
    ''' </summary>
    Sub ShowDueYear()

        RdoDues_DdlYear.Items.Clear()

        Dim selList As List(Of DropDownListDate_Data) = Shops.DropDownListDate.Year(langID, 3)
        If selList.Count > 0 Then
            Dim objI As ListItem
            For i As Integer = 0 To selList.Count - 1
                objI = New ListItem
                objI.Text = selList(i).Text
                objI.Value = selList(i).Value
                RdoDues_DdlYear.Items.Add(objI)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Month version of ShowYear: 0 lists every month, and any other value keeps only the match.
    ''' </summary>
    Sub ShowMonth(ByVal selMonth As Integer)

        RdoDocs_DdlMonth.Items.Clear()

        Dim selList As List(Of DropDownListDate_Data) = Shops.DropDownListDate.Month(langID)
        If selList.Count > 0 Then
            Dim objI As ListItem
            If selMonth = 0 Then
                For i As Integer = 0 To selList.Count - 1
                    objI = New ListItem
                    objI.Text = selList(i).Text
                    objI.Value = selList(i).Value
                    RdoDocs_DdlMonth.Items.Add(objI)
                Next
            Else
                For i As Integer = 0 To selList.Count - 1
                    If selMonth = selList(i).Value Then
                        objI = New ListItem
                        objI.Text = selList(i).Text
                        objI.Value = selList(i).Value
                        RdoDocs_DdlMonth.Items.Add(objI)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the end-date month dropdown with every month, in the order the list returns them.
    ''' </summary>
    Sub ShowDueMonth()

        RdoDues_DdlMonth.Items.Clear()

        Dim selList As List(Of DropDownListDate_Data) = Shops.DropDownListDate.Month(langID)
        If selList.Count > 0 Then
            Dim objI As ListItem
            For i As Integer = 0 To selList.Count - 1
                objI = New ListItem
                objI.Text = selList(i).Text
                objI.Value = selList(i).Value
                RdoDues_DdlMonth.Items.Add(objI)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The day list depends only on langID and not on the chosen month, which is why
    ''' btnSearchBatch_ServerClick clamps the day before building a date.
    ''' </summary>
    Sub ShowDay(ByVal selDay As Integer)

        RdoDocs_DdlDay.Items.Clear()

        Dim selList As List(Of DropDownListDate_Data) = Shops.DropDownListDate.Day(langID)
        If selList.Count > 0 Then
            Dim objI As ListItem
            If selDay = 0 Then
                For i As Integer = 0 To selList.Count - 1
                    objI = New ListItem
                    objI.Text = selList(i).Text
                    objI.Value = selList(i).Value
                    RdoDocs_DdlDay.Items.Add(objI)
                Next
            Else
                For i As Integer = 0 To selList.Count - 1
                    If selDay = selList(i).Value Then
                        objI = New ListItem
                        objI.Text = selList(i).Text
                        objI.Value = selList(i).Value
                        RdoDocs_DdlDay.Items.Add(objI)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the end-date day dropdown with every day, independent of the selected month.
    ''' </summary>
    Sub ShowDueDay()

        RdoDues_DdlDay.Items.Clear()

        Dim selList As List(Of DropDownListDate_Data) = Shops.DropDownListDate.Day(langID)
        If selList.Count > 0 Then
            Dim objI As ListItem
            For i As Integer = 0 To selList.Count - 1
                objI = New ListItem
                objI.Text = selList(i).Text
                objI.Value = selList(i).Value
                RdoDues_DdlDay.Items.Add(objI)
            Next
        End If
    End Sub

#End Region

#Region "   Check Staff Permission"

    ''' <summary>
    ''' Runs at the end of every request, including postbacks, to close the connection opened in
    ''' Page_Load.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
    End Sub

#End Region

#Region "   List of Document To Transfer"

    ''' <summary>
    ''' A docStatus of -1 widens the search to statuses 1,2,3,4,99, and any other value is passed
    ''' alone, e.g. 1 becomes "1"; the batches found between startDate and endDate for InvId are
    ''' rendered by ShowReport.
    ''' </summary>
    Sub SearchDocument(ByVal documentTypeID As Integer, ByVal docStatus As Integer, ByVal startDate As Date, ByVal endDate As Date)
        Dim strSearch As String = ""
        Dim objData As New List(Of SearchDocumentResult_Data)
        Dim objDataBatch As New List(Of SearchDocumentBatchResult_Data)
        Dim docStatusList As String = ""
        'isSearch: True = Search Data follow Condition / False = Search Data not in Work Period 
        'swhSearch: True = search all / False = search Work Period

        If docStatus = -1 Then
            docStatusList = "1,2,3,4,99"
        Else
            docStatusList = CStr(docStatus)
        End If

        objDataBatch = objInv.Batch_SearchRequestBatch(documentTypeID, docStatusList, startDate, endDate, CStr(InvId), True, True)

        ShowReport(objDataBatch)
    End Sub

    ''' <summary>
    ''' docStatus is passed as given with no -1 expansion, so -1 is sent as the literal list "-1".
    ''' </summary>
    Sub SearchDocument(ByVal documentTypeID As Integer, ByVal docStatus As Integer, ByVal startDate As Date, ByVal endDate As Date, ByVal batchID As Integer())
        Dim strSearch As String = ""
        Dim objData As New List(Of SearchDocumentResult_Data)
        Dim objDataBatch As New List(Of SearchDocumentBatchResult_Data)
        'isSearch: True = Search Data follow Condition / False = Search Data not in Work Period 
        'swhSearch: True = search all / False = search Work Period

        objDataBatch = objInv.Batch_SearchRequestBatch(documentTypeID, CStr(docStatus), startDate, endDate, CStr(InvId), True, True)
    End Sub

    ''' <summary>
    ''' Builds the table rows as one HTML string and places it in TRRequestDocument; each batch
    ''' number becomes a link that sends the opener window to PackingManagement.aspx in Action 7 for
    ''' that batch and then closes the popup.
    ''' </summary>
    Sub ShowReport(ByVal objData As List(Of SearchDocumentBatchResult_Data))
        Dim strSearch As String = ""
        Dim strChk As String = ""
        ' Carries the page's own DocumentID and DocumentShopID to the packing page, e.g.
        ' DocumentID 12 and shop 3 give "12,3".
        strChk = ScriptUrlValue(Request.QueryString("DocumentID")) & "," & ScriptUrlValue(Request.QueryString("DocumentShopID"))
        Dim requestDocument As Integer = 0, requestAmount As Integer = 0, requestUnit As Integer = 0
        Dim packDocument As Integer = 0, packAmount As Integer = 0, packUnit As Integer = 0
        Dim reportNumber As Integer = 0
        Dim total_amount As Integer = 0
        Dim total_unit As Integer = 0
        Dim total_document As Integer = 0
        Dim SS As String = ""
        Dim rowlist As Integer = 0
        Dim strQuery As New StringBuilder()
        Dim url As String = ""

        url = "PackingManagement.aspx?Action=7"

        If objData.Count > 0 Then
            For i As Integer = 0 To objData.Count - 1
                'line color
                If rowlist = 0 Then
                    strQuery.Append("<tr class=""row1"" >")
                    rowlist = 1
                Else
                    strQuery.Append("<tr class=""row0"" >")
                    rowlist = 0
                End If

                'sequence
                strQuery.Append("<td style=""text-align:center;"">" & (i + 1) & ".</td>")

                'document number
                strQuery.Append("<td><a href=""#"" onclick=""javascript:window.parent.opener.document.location.href='" & url & "&DocumentID=" & objData(i).DocumentBatchID & "&DocumentShopID=" & objData(i).DocumentShopID & "&OldDocumentID=0&OldDocumentShopID=0&chk=" & strChk & pms_url & "';window.close();"">" & HttpUtility.HtmlEncode(objData(i).BatchNumber) & "</a></td>")

                'document date
                strQuery.Append("<td>" & objData(i).BatchDate & "</td>")

                'remark
                strQuery.Append("<td>" & HttpUtility.HtmlEncode(objData(i).BatchNote) & "</td>")

                strQuery.Append("<td></td>")
                strQuery.Append("</tr>")

            Next
        End If

        ' Assigned even when there are no results, so a search that finds nothing empties the
        ' table.
        TRRequestDocument.Text = strQuery.ToString
    End Sub

    ''' <summary>
    ''' Repeats the first-load search with the user's dates, still using status 1, but first clamps
    ''' each day to the length of its month.
    ''' </summary>
    Protected Sub btnSearchBatch_ServerClick(sender As Object, e As EventArgs) Handles btnSearchBatch.ServerClick
        Dim vRetID As String() = New String(2) {}
        Dim DuesDate As Date
        Dim DocsDate As Date

        'Check Date search
        If CDbl(RdoDocs_DdlYear.SelectedValue) > -1 And CDbl(RdoDocs_DdlMonth.SelectedValue) > -1 And CDbl(RdoDocs_DdlDay.SelectedValue) > -1 And CDbl(RdoDues_DdlYear.SelectedValue) > -1 And CDbl(RdoDues_DdlMonth.SelectedValue) > -1 And CDbl(RdoDues_DdlDay.SelectedValue) > -1 Then
            ' For example, day 31 with February 2023 gives Math.Min(31, 28) = 28, so the date is
            ' 28 Feb 2023 and the Date constructor does not throw.
            DocsDate = New Date(CInt(RdoDocs_DdlYear.SelectedValue), CInt(RdoDocs_DdlMonth.SelectedValue), Math.Min(CInt(RdoDocs_DdlDay.SelectedValue), Date.DaysInMonth(CInt(RdoDocs_DdlYear.SelectedValue), CInt(RdoDocs_DdlMonth.SelectedValue))))
            DuesDate = New Date(CInt(RdoDues_DdlYear.SelectedValue), CInt(RdoDues_DdlMonth.SelectedValue), Math.Min(CInt(RdoDues_DdlDay.SelectedValue), Date.DaysInMonth(CInt(RdoDues_DdlYear.SelectedValue), CInt(RdoDues_DdlMonth.SelectedValue))))
            'doc_type, doc_status, start_date, end_date
            SearchDocument(Me.pageDocumentTypeID, 1, DocsDate, DuesDate)
        End If
    End Sub

    ''' <summary>
    ''' URL-encodes first so the value fits into a query string (e.g. "A B" becomes "A+B"), then
    ''' escapes it for a single-quoted JavaScript literal; a missing value comes back as an empty
    ''' string, so the links still build.
    ''' </summary>
    Private Function ScriptUrlValue(ByVal value As String) As String
        Return HttpUtility.JavaScriptStringEncode(HttpUtility.UrlEncode(value))
    End Function

#End Region
End Class
