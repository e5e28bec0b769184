' Keeps a local database in step with an AccountRight company file through the SDK. SetCompany
' connects once per instance, using a settings row, either to the cloud API with stored OAuth
' tokens or to a local server. It then points dbName at the export database and runs the job
' chosen by inout: 1 for customers, 2 for suppliers, 3 for tax codes and accounts, and anything
' else for the export. Imports page through 500 records at a time and upsert rows keyed by UID
' with an Updated flag. Exports group Export rows by Transtamp into one document each and date
' those rows once the document is accepted.
Imports System.ComponentModel
Imports System.IO
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Contracts
Imports te = MYOB.AccountRight.SDK.Contracts.Version2
Imports Newtonsoft.Json
Imports System.Text.RegularExpressions

Class MYOBGeneral

    ''' <summary>
    ''' Data folder captured at construction and read-only afterwards.
    ''' </summary>
    Public ReadOnly _dbLoc As String
    ''' <summary>
    ''' Database path used by every executeSql, getAccessTable and keepAccessTable call here.
    ''' SetCompany first points it at the settings database to read the connection row. Once a
    ''' company file is found, it switches it to the export database, and it stays there for later
    ''' calls on the same instance.
    ''' </summary>
    Dim dbName As String
    ''' <summary>
    ''' Set by any loader, sender or lookup that catches an error. This code resets it only in the
    ''' constructor. SetCompany reads it to choose between the " Done" and " Please check error
    ''' file" progress messages.
    ''' </summary>
    Private locErr As Boolean
    ''' <summary>
    ''' Becomes True only after a company file and credentials are in place. Later SetCompany calls
    ''' on the same instance then skip the connection block and go straight to the job.
    ''' </summary>
    Dim compSet As Boolean = False
    ''' <summary>
    ''' In-memory copies of the Accounts and Taxcodes tables. SetCompany loads them for every job
    ''' except inout 3. findTVal, findAccountId and findTaxCodeId scan them row by row instead of
    ''' querying the database.
    ''' </summary>
    Private accountsDT, taxCodesDT As DataTable
    Const _GST_FREE As String = "FRE"

    ''' <summary>
    ''' Runs once before the class is first used and sets the process-wide ServicePointManager
    ''' protocol to TLS 1.2. This affects every HTTPS request the SDK makes, not only those from
    ''' this class.
    ''' </summary>
    Shared Sub New()
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
    End Sub

    ''' <summary>
    ''' Only records the data folder and starts with no error flagged. No connection or database
    ''' access happens until SetCompany is called.
    ''' </summary>
    Sub New()
        _dbLoc = IniPath.DataPath
        locErr = False

    End Sub
    ''' <summary>
    ''' Connection state built by SetCompany and passed to every SDK service created in this class.
    ''' _oAuthKeyService stays Nothing in local-server mode, so services are then built without an
    ''' OAuth key service.
    ''' </summary>
    Private _companyFile As CompanyFile
    Private _configuration As IApiConfiguration
    Private _credentials As ICompanyFileCredentials
    Private _oAuthKeyService As IOAuthKeyService = Nothing
    ''' <summary>
    ''' Hold the raw job and category identifiers parsed by findjobcat, which then replaces them
    ''' with the UIDs found by loadJobs and loadCategories. An empty string means the exported
    ''' documents get no job or category link. Any other value is passed to Guid.Parse when a
    ''' document is built.
    ''' </summary>
    Dim _categoryID As String = "", _jobID As String = ""

    Private Shared ReadOnly _cloud_OAuthLocation As String = "/oauth2/account/"
    ''' <summary>
    ''' Built from _cloud_OAuthLocation, which must stay declared above it, because shared field
    ''' initializers run in textual order.
    ''' </summary>
    Private Shared ReadOnly _cloud_OAuthServer As String = "https://secure.myob.com" + _cloud_OAuthLocation
    Private Shared ReadOnly _cloud_OAuthScope As String = "CompanyFile"
    ''' <summary>
    ''' Passed as the redirect value when SetCompany builds the cloud ApiConfiguration.
    ''' </summary>
    Private Shared ReadOnly _cloud_RedirectURL As String = "http://desktop"

    ''' <summary>
    ''' Minimal IOAuthKeyService that keeps tokens in memory. SetCompany fills OAuthResponse with
    ''' tokens deserialized from the token file, and the SDK services read them from there. Tokens
    ''' assigned later through the setter only replace the in-memory value; nothing here writes them
    ''' back to disk.
    ''' </summary>
    Private Class authKeyService
        Implements IOAuthKeyService
        Private _tokens As OAuthTokens
        Public Property OAuthResponse As Contracts.OAuthTokens Implements IOAuthKeyService.OAuthResponse
            Get
                Return _tokens
            End Get
            Set(value As Contracts.OAuthTokens)
                _tokens = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Asks the API for active categories whose Name equals the argument, using an OData filter.
    ''' For "Sales" the filter text is "$filter=IsActive eq true and Name eq 'Sales'". Because the
    ''' loop overwrites categoryID on every pass, the UID of the last returned category wins. The
    ''' result is an empty string when nothing matches or the call throws; a failure is only logged.
    ''' </summary>
    Private Function getCategoryUID(ByVal category As String) As String
        Dim categoryID As String = String.Empty
        Try

            Dim categoryService As New Services.GeneralLedger.CategoryService(_configuration, Nothing, _oAuthKeyService)
            Dim filter As String = String.Format("$filter=IsActive eq true and Name eq '{0}'", category)

            Dim categories() As Version2.GeneralLedger.Category = categoryService.GetRange(_companyFile, filter, _credentials).Items

            If categories.Length > 0 Then
                For Each c As Version2.GeneralLedger.Category In categories
                    categoryID = c.UID.ToString()
                Next
            End If
        Catch ex As Exception
            writeToLog(String.Format("getCategoryUID - {0}", ex.Message))
        End Try

        Return categoryID

    End Function

    ''' <summary>
    ''' Resolves _jobID, which holds a job Number at this point, into a job UID. It makes one
    ''' unfiltered GetRange call and stops at the first job whose Number matches. The function
    ''' returns _jobID itself. If no job matches or the call fails, _jobID keeps the number it came
    ''' in with, and the error is only logged.
    ''' </summary>
    Private Function loadJobs()
        Dim jobID As String = String.Empty
        Try

            Dim jobService As New Services.GeneralLedger.JobService(_configuration, Nothing, _oAuthKeyService)
            Dim jobs() As Version2.GeneralLedger.Job = jobService.GetRange(_companyFile, "", _credentials).Items
            If jobs.Length > 0 Then
                For Each J As Version2.GeneralLedger.Job In jobs
                    jobID = J.UID.ToString()
                    ' The comparison lowercases both sides, so a settings value "ab1" matches a
                    ' job numbered "AB1".
                    If (J.Number.ToLower = _jobID.ToLower()) Then
                        _jobID = J.UID.ToString()
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            writeToLog(String.Format("load jobs - {0}", ex.Message))
        End Try
        Return _jobID

    End Function

    ''' <summary>
    ''' Same pattern as loadJobs for categories: one unfiltered GetRange, then a case-insensitive
    ''' comparison of each DisplayID with _categoryID, swapping in the UID on the first match. On
    ''' failure it logs, sets locErr and still returns the unchanged _categoryID.
    ''' </summary>
    Private Function loadCategories()
        Dim ok As Boolean = True
        Dim sqlStr As String = ""
        Try

            Dim categoryService As New Services.GeneralLedger.CategoryService(_configuration, Nothing, _oAuthKeyService)
            Dim categories() As Version2.GeneralLedger.Category = categoryService.GetRange(_companyFile, Nothing, _credentials).Items
            If categories.Length > 0 Then
                For Each category As Version2.GeneralLedger.Category In categories
                    If (category.DisplayID.ToLower() = _categoryID.ToLower()) Then
                        _categoryID = category.UID.ToString()
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ok = False
            writeToLog(String.Format("load categories - {0}", ex.Message))
            locErr = True
        End Try
        Return _categoryID
    End Function

    ''' <summary>
    ''' Mirrors the API tax codes into the TaxCodes table. Every row is first reset to Updated=0.
    ''' Each returned code is then updated in place when its UID is stored, or inserted with a new
    ''' TaxcodeID, and stamped Updated=1. Only ApiCommunicationException is caught here, and it
    ''' turns into False plus locErr. Any other exception propagates to SetCompany, which logs the
    ''' job as not processed.
    ''' </summary>
    Private Function loadTaxCodes(ByVal worker As BackgroundWorker) As Boolean
        Dim ok As Boolean = True
        Try
            Dim taxCodeService As New Services.GeneralLedger.TaxCodeService(_configuration, Nothing, _oAuthKeyService)
            Dim taxCodes() As Version2.GeneralLedger.TaxCode = taxCodeService.GetRange(_companyFile, Nothing, _credentials).Items
            Dim sqlStr As String = ""

            ' Clearing the flag first means that afterwards Updated=1 marks exactly the codes
            ' returned in this run. Rows left at 0 are codes the company file no longer returned.
            sqlStr = "Update Taxcodes set Updated=0"
            executeSql(sqlStr, dbName)
            If taxCodes.Length > 0 Then
                For Each taxCode As Version2.GeneralLedger.TaxCode In taxCodes

                    ' Upsert keyed on UID. Code and description have single quotes doubled so they
                    ' fit inside the SQL literals. The rate is concatenated unquoted as a number.
                    If uidExist(taxCode.UID.ToString(), "TaxCodes") Then
                        sqlStr = "Update  TaxCodes set TaxCode = '" + qOut(taxCode.Code) + "', Description ='" +
                        Replace(taxCode.Description, "'", "''") + "',TaxPercentageRate =  " +
                        CStr(taxCode.Rate) + ",UID = '" + CStr(taxCode.UID.ToString()) + "',Updated=1 where UID = '" +
                        CStr(taxCode.UID.ToString()) + "'"
                    Else
                        ' TaxcodeID comes from getId, which is the current row count plus one.
                        ' With 4 codes already stored, the next insert gets 5.
                        sqlStr = "Insert Into TaxCodes (TaxcodeID, TaxCode, Description, TaxPercentageRate,UID,Updated) values (" +
                                      CStr(getId("TaxCodes")) + ",'" + qOut(taxCode.Code) + "','" + Replace(taxCode.Description, "'", "''") +
                                      "'," + CStr(taxCode.Rate) + ",'" + taxCode.UID.ToString() + "' , 1)"

                    End If

                    executeSql(sqlStr, dbName)

                    ' Percent is always 0; the progress event carries only status text for the UI.
                    worker.ReportProgress(0, "Tax code:" + vbCrLf & taxCode.Description)
                Next

            End If

        Catch ex As ApiCommunicationException
            ok = False
            writeToLog(String.Format("loadTaxCodes - {0}", ex.Message))
            locErr = True
        End Try
        Return ok
    End Function

    ''' <summary>
    ''' Pages through non-header accounts and upserts each into Accounts keyed by UID. The local
    ''' Taxcodeid comes from findTaxId, so tax codes must be loaded first, as SetCompany does for
    ''' inout 3. A failure on one account is logged and the loop moves on. A failure fetching a page
    ''' ends the import, sets locErr and makes the function return False; normal completion returns
    ''' True.
    ''' </summary>
    Private Function loadAccounts(ByVal worker As BackgroundWorker) As Boolean
        Dim exitOnL1 As Boolean = False
        Dim sqlStr As String = ""
        Try

1:
            Dim startFrom As Integer = 0
            Dim takeHowMany As Integer = 500
            Dim fil As String

            ' The first request has no $skip. A full page of 500 advances startFrom, so the second
            ' request is "$top=500&$skip=500&$filter=IsHeader eq false". A short or empty page
            ' ends the loop. When the total is an exact multiple of 500, one extra request returns
            ' nothing and stops it.
            Do While Not exitOnL1
                fil = String.Format("$top={0}{1}&$filter=IsHeader eq false",
                                    takeHowMany, If(startFrom > 0, "&$skip=" & startFrom, ""))

                Dim accountService As New Services.GeneralLedger.AccountService(_configuration, Nothing, _oAuthKeyService)
2:
                Dim accounts() As Version2.GeneralLedger.Account = accountService.GetRange(_companyFile, fil, _credentials).Items
3:
                If accounts.Length > 0 Then

                    Dim accRow As DataRow = Nothing
4:
                    For Each acc As Version2.GeneralLedger.Account In accounts
                        Try
                            ' IsInactive receives the text of a Boolean ("True" or "False")
                            ' because the negated IsActive is concatenated into the string.
                            ' TaxCodeUID is empty when the account has no tax code, and findTaxId
                            ' then yields 0.
                            If uidExist(acc.UID.ToString(), "Accounts") Then
                                sqlStr = "Update Accounts  set IsInactive= '" & (Not acc.IsActive) &
                                    "', AccountName = '" + Replace(acc.Name, "'", "''") + "',AccountNumber = '" & qOut(acc.DisplayID) &
                                    "',Taxcodeid = '" & findTaxId(acc.TaxCode) & "',TaxCodeUID = '" & If(acc.TaxCode IsNot Nothing, acc.TaxCode.UID.ToString(), "") &
                                    "',AccountDescription = '" & If(acc.Description IsNot Nothing, qOut(acc.Description), "") & "'," &
                                    "UID= '" & acc.UID.ToString() & "',Updated=1 " & "where UID = '" & acc.UID.ToString() & "' "
                            Else
                                ' New rows take AccountID from getId, the row count plus one. The
                                ' Updated flag is written as 1 for both inserts and updates,
                                ' marking the account as seen in this run.
                                sqlStr = "Insert Into Accounts  (AccountID, IsInactive, AccountName, AccountNumber, TaxCodeUID, TaxCodeID, AccountDescription, UID, Updated) values (" &
                                      CStr(getId("Accounts")) & ",'" & (Not acc.IsActive) & "','" & Replace(acc.Name, "'", "''") & "','" &
                                      qOut(acc.DisplayID) & "','" & If(acc.TaxCode IsNot Nothing, acc.TaxCode.UID.ToString(), "") & "'," & findTaxId(acc.TaxCode) & ",'" & If(acc.Description IsNot Nothing, qOut(acc.Description), "") & "','" & acc.UID.ToString() & "', 1 ) "
                            End If

5:
                            executeSql(sqlStr, dbName)
                            worker.ReportProgress(0, "Account:" + vbCrLf & acc.Name)
                        Catch ex As Exception
                            ' Per-account errors are caught inside the loop, so one bad account
                            ' does not stop the page or the paging.
                            writeToLog(String.Format("load Accounts - {0}: {1}", acc.Name, ex.Message))
                        End Try
                    Next
                End If
                ' Stop on an empty page or a page shorter than takeHowMany. Only a completely full
                ' page implies there may be more.
                If accounts.Length = 0 Then
                    exitOnL1 = True
                ElseIf accounts.Length = takeHowMany Then
                    startFrom += takeHowMany
                Else
                    exitOnL1 = True
                End If
            Loop
        Catch ex As Exception
            exitOnL1 = False
            ' Erl() gives the last numeric line label reached before the exception. A message
            ' starting with "2" therefore means the failure happened while fetching a page, and
            ' "5" means it happened while writing a row.
            writeToLog(String.Format(Erl() & " loadAccounts - {0}", ex.Message))
            locErr = True

        End Try
        Return exitOnL1
    End Function

    ''' <summary>
    ''' Splits the settings' Address value on "/" into job and category identifiers, then resolves
    ''' each through the API. With at least four parts, "j/J1/c/C9" gives job "J1" and category
    ''' "C9", and "c/C9/j/J1" gives the same. The third part is not read. Two parts such as "j/J1"
    ''' or "c/C9" set only one of the two. A single part is taken as a category. A null or blank
    ''' value leaves both fields as they were and skips the lookups.
    ''' </summary>
    Private Sub findjobcat(ByVal vals As Object)
        Dim vParts() As String = If(Not String.IsNullOrWhiteSpace(vals), vals.Split("/"), Nothing)

        If vParts IsNot Nothing Then
            If vParts.Length > 2 Then
                ' Only the letters "j" and "c" in the first part are recognised. Any other prefix
                ' with two or more parts leaves both identifiers unchanged.
                If vParts(0) = "j" Then
                    _jobID = If(vParts IsNot Nothing, vParts(1), Nothing)
                    _categoryID = If(vParts IsNot Nothing, vParts(3), Nothing)
                ElseIf vParts(0) = "c" Then
                    _jobID = If(vParts IsNot Nothing, vParts(3), Nothing)
                    _categoryID = If(vParts IsNot Nothing, vParts(1), Nothing)
                End If

            ElseIf vParts.Length > 1 Then
                If vParts(0) = "j" Then
                    _jobID = If(vParts IsNot Nothing, vParts(1), Nothing)
                ElseIf vParts(0) = "c" Then
                    _categoryID = If(vParts IsNot Nothing, vParts(1), Nothing)
                End If
            ElseIf vParts.Length = 1 Then
                _categoryID = If(vParts IsNot Nothing, vParts(0), Nothing)

            End If

            ' Both fields start as empty strings rather than Nothing, so both lookups run whenever
            ' a value was present, even if it named only a job or only a category. The lookup
            ' results replace the raw identifiers.
            _categoryID = If(_categoryID IsNot Nothing, loadCategories(), Nothing)
            _jobID = If(_jobID IsNot Nothing, loadJobs(), Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Answers whether tableName already holds a row with this UID by selecting all matching rows.
    ''' Any error, such as a missing table, is logged and reported as False, which makes the callers
    ''' build an INSERT.
    ''' </summary>
    Private Function uidExist(ByVal UID As String, ByVal tableName As String)
        Dim rVal As Object
        rVal = False
        Try
            Dim sqlStr = "select * from " & tableName & " where UID ='" & UID & "'"
            Dim aDT As DataTable = getAccessTable(sqlStr, dbName)
            If aDT.Rows.Count <> 0 Then
                rVal = True
            End If
        Catch ex As Exception
            writeToLog(String.Format("uidExist - {0}", ex.Message))
        End Try

        Return rVal
    End Function

    ''' <summary>
    ''' Compares one API card with the Cards snapshot taken before paging, matching on UID. It
    ''' returns 2 when the UID is absent, meaning insert. It returns 1 when the card is present but
    ''' the stored CardIdentification differs from the card's RowVersion; for example, a stored "v1"
    ''' against RowVersion "v2" gives 1, meaning update. It returns 0 when the card is unchanged,
    ''' and no SQL is run.
    ''' </summary>
    Private Function checkUID(ByVal lCard As Object, tableName As DataTable)
        Dim i As Integer = 0
        Dim uidFound = False
        checkUID = 0
        With tableName
            For i = 0 To .Rows.Count - 1
                If tableName.Rows(i).Item("UID") = lCard.UID.ToString Then
                    uidFound = True
                    ' A matched row is marked 2 only in the in-memory snapshot, not in the
                    ' database. checkDeletedRec later relies on this mark to tell which stored
                    ' cards the API returned in this run.
                    tableName.Rows(i)("Updated") = 2
                    If tableName.Rows(i)("CardIdentification") <> lCard.RowVersion Then
                        checkUID = 1
                    End If
                    Exit For
                End If
            Next
            If uidFound = False Then
                checkUID = 2
            End If
        End With

    End Function

    Private Function updateTable()

    End Function

    ''' <summary>
    ''' Loads a whole table. The DataTable is returned only when it has rows. For an empty table or
    ''' a failed query the function ends without a Return, so the caller receives Nothing.
    ''' </summary>
    Private Function fillTable(ByVal tableName As String) As DataTable
        Try
            Dim sqlStr = "select * from " & tableName

            Dim aDT As DataTable = getAccessTable(sqlStr, dbName)
            If aDT.Rows.Count <> 0 Then
                Return (aDT)
            End If
        Catch ex As Exception
            writeToLog(String.Format("fillTable - {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Pages active customers 500 at a time and keeps the type 'C' rows of Cards in step. checkUID
    ''' against a snapshot decides insert, update or nothing, so unchanged cards cost no SQL. After
    ''' the last page, checkDeletedRec handles cards that were not returned. Per-card errors are
    ''' logged and skipped; a page-level error sets locErr and makes the function return False.
    ''' </summary>
    Private Function loadCustomers(worker As BackgroundWorker) As Boolean
        Dim exitOnL1 As Boolean = False
        Dim sqlStr As String = ""
        Try
            Dim customerService As New Services.Contact.CustomerService(_configuration, Nothing, _oAuthKeyService)
            Dim startFrom As Integer = 0
            Dim takeHowMany As Integer = 500
            Dim fil As String
            ' The snapshot is read once before paging. checkUID marks rows in this table, and
            ' checkDeletedRec reads those marks, so the same instance must be passed to both.
            Dim custTable As DataTable = keepAccessTable("SELECT * from Cards where Cardtypeid='C'", dbName)
            Dim sBuilder As New Text.StringBuilder
            Do While Not exitOnL1

                ' Only active customers are requested. A card made inactive in the company file is
                ' therefore treated like a deleted one: it stays at Updated=1 in the snapshot,
                ' checkDeletedRec sets it to 0, and createCustSuppTables flags it inactive.
                fil = String.Format("$top={0}{1}&$filter=IsActive eq true", takeHowMany,
                                    If(startFrom > 0, "&$skip=" & startFrom, ""))
                Dim customers() As Version2.Contact.Customer =
                    customerService.GetRange(_companyFile, fil, _credentials).Items

                If customers.Length > 0 Then
                    For Each customer As Version2.Contact.Customer In customers

                        Try
                            sqlStr = ""
                            Dim cond = checkUID(customer, custTable)

                            If cond = 1 Then
                                sqlStr = updateCust(customer)
                            ElseIf cond = 2 Then
                                sqlStr = insertCust(customer)
                            End If

                            If sqlStr <> "" Then
                                executeSql(sqlStr, dbName)
                            End If

                            ' Individuals have no CompanyName, so the progress text falls back to
                            ' LastName.
                            worker.ReportProgress(0, "Customer:" + vbCrLf & If(customer.CompanyName IsNot Nothing, customer.CompanyName, customer.LastName))
                        Catch ex As Exception
                            writeToLog(String.Format("load customer - {0}: {1}", cardCustName(customer), ex.Message))
                        End Try
                    Next
                End If

                If customers.Length = 0 Then
                    exitOnL1 = True
                ElseIf customers.Length = takeHowMany Then
                    startFrom += takeHowMany
                Else
                    exitOnL1 = True
                End If
            Loop
            ' Must run after all pages, because only then has every returned card been marked 2 in
            ' the snapshot.
            checkDeletedRec(custTable)

        Catch ex As Exception
            writeToLog(String.Format("loadCustomers - {0}", ex.Message))
            exitOnL1 = False
            locErr = True
        End Try

        Return exitOnL1
    End Function

    ''' <summary>
    ''' Supplier counterpart of loadCustomers. It pages active suppliers 500 at a time and upserts
    ''' type 'S' rows of Cards through checkUID, insertSuppl and updateSuppl. checkDeletedRec runs
    ''' after paging. Per-card errors are logged and skipped; a page-level error sets locErr and
    ''' returns False.
    ''' </summary>
    Private Function loadSuppliers(worker As BackgroundWorker) As Boolean
        Dim exitOnL1 As Boolean = False
        Dim sqlStr As String = ""
        Try
            Dim supplierService = New Services.Contact.SupplierService(_configuration, Nothing, _oAuthKeyService)
            Dim startFrom As Integer = 0
            Dim takeHowMany As Integer = 500
            Dim fil As String

            ' One snapshot of supplier cards serves both checkUID during paging and
            ' checkDeletedRec afterwards.
            Dim supplTable As DataTable = keepAccessTable("SELECT * from Cards where Cardtypeid='S'", dbName)

            Do While Not exitOnL1
                fil = String.Format("$top={0}{1}&$filter=IsActive eq true", takeHowMany,
                                    If(startFrom > 0, "&$skip=" & startFrom, ""))
                Dim suppliers() As Version2.Contact.Supplier = supplierService.GetRange(_companyFile, fil, _credentials).Items
                If suppliers.Length > 0 Then
                    For Each supplier As Version2.Contact.Supplier In suppliers
                        Try
                            sqlStr = ""
                            Dim cond = checkUID(supplier, supplTable)

                            If cond = 1 Then
                                sqlStr = updateSuppl(supplier)
                            ElseIf cond = 2 Then
                                sqlStr = insertSuppl(supplier)
                            End If
                            If sqlStr <> "" Then
                                executeSql(sqlStr, dbName)
                            End If
                            worker.ReportProgress(0, "Supplier:" & vbCrLf & If(supplier.CompanyName IsNot Nothing, supplier.CompanyName, supplier.LastName))
                        Catch ex As Exception
                            writeToLog(String.Format("load supplier - {0}: {1}", cardSupplName(supplier), ex.Message))
                        End Try
                    Next
                End If

                ' Same stop rule as for customers: only a completely full page of 500 leads to
                ' another request with a larger $skip.
                If suppliers.Length = 0 Then
                    exitOnL1 = True
                ElseIf suppliers.Length = takeHowMany Then
                    startFrom += takeHowMany
                Else
                    exitOnL1 = True
                End If
            Loop
            checkDeletedRec(supplTable)

        Catch ex As Exception
            writeToLog(String.Format("loadSuppliers - {0}", ex.Message))
            exitOnL1 = False
            locErr = True
        End Try

        Return exitOnL1
    End Function

    ''' <summary>
    ''' Builds the INSERT for a new customer card of type 'C'. CardRecordID comes from getId.
    ''' TaxcodeID and AccountID are local ids looked up in the cached tables, and 0 when the link is
    ''' missing or not found. IsInactive is 'N' for an active card and 'C' otherwise.
    ''' CardIdentification stores the RowVersion that checkUID compares on the next import. The
    ''' result is returned through the function name.
    ''' </summary>
    Private Function insertCust(cust As te.Contact.Customer) As String
        If cust.Addresses Is Nothing Then
            insertCust = "Insert Into Cards (CardID, CardTypeId, CardRecordID, CardIdentification, Name, CompName, LastName, FirstName, IsIndividual, IsInactive, TaxcodeID, ABN, AccountID,  UseTaxCode, UID, Updated) values ('" &
                qOut(cust.DisplayID) & "','C'," &
                getId("Cards").ToString() & ",'" &
                qOut(cust.RowVersion) & "','" &
                cardCustName(cust) & "','" &
                qOut(CStr(cust.CompanyName)) & "','" &
                qOut(CStr(cust.LastName)) & "','" &
                qOut(CStr(cust.FirstName)) & "','" &
                cust.IsIndividual & "','" &
                IIf(cust.IsActive, "N", "C") & "','" &
                If(cust.SellingDetails.TaxCode IsNot Nothing, findTaxCodeId(cust.SellingDetails.TaxCode.UID.ToString()), 0) & "','" &
                qOut(notNull(cust.SellingDetails.ABN)) & "'," &
                If(cust.SellingDetails.IncomeAccount IsNot Nothing, findAccountId(cust.SellingDetails.IncomeAccount.UID.ToString()), 0) & ",'" &
                IIf(cust.SellingDetails.UseCustomerTaxCode, "Y", "N") & "','" &
                cust.UID.ToString() & "' ,1)"
        Else
            ' With addresses present, only the first address is copied, into the street, city,
            ' state, postcode, phone, fax and email columns. Each value is turned from Nothing
            ' into an empty string and has its quotes doubled.
            insertCust = "Insert Into Cards (CardID, CardTypeId, CardRecordID, CardIdentification, Name, CompName, LastName, FirstName, IsIndividual, IsInactive, TaxcodeID, ABN, AccountID, Street, City,  State, PostCode, Phone1, Phone2, Phone3, Fax, email, UseTaxCode, UID, Updated) values ('" &
                qOut(cust.DisplayID) & "','C'," &
                getId("Cards").ToString() & ",'" &
                qOut(cust.RowVersion) & "','" &
                cardCustName(cust) & "','" &
                qOut(CStr(cust.CompanyName)) & "','" &
                qOut(CStr(cust.LastName)) & "','" &
                qOut(CStr(cust.FirstName)) & "','" &
                cust.IsIndividual & "','" &
                IIf(cust.IsActive, "N", "C") & "','" &
                If(cust.SellingDetails.TaxCode IsNot Nothing, findTaxCodeId(cust.SellingDetails.TaxCode.UID.ToString()), 0) & "','" &
                qOut(notNull(cust.SellingDetails.ABN)) & "'," &
                If(cust.SellingDetails.IncomeAccount IsNot Nothing, findAccountId(cust.SellingDetails.IncomeAccount.UID.ToString()), 0) & ",'" &
                qOut(notNull(cust.Addresses(0).Street)) & "','" &
                qOut(notNull(cust.Addresses(0).City)) & "','" &
                qOut(notNull(cust.Addresses(0).State)) & "','" &
                qOut(notNull(cust.Addresses(0).PostCode)) & "','" &
                qOut(notNull(cust.Addresses(0).Phone1)) & "','" &
                qOut(notNull(cust.Addresses(0).Phone2)) & "','" &
                qOut(notNull(cust.Addresses(0).Phone3)) & "','" &
                qOut(notNull(cust.Addresses(0).Fax)) & "','" &
                qOut(notNull(cust.Addresses(0).Email)) & "','" &
                IIf(cust.SellingDetails.UseCustomerTaxCode, "Y", "N") & "','" &
                cust.UID.ToString() & "' ,1)"

        End If

    End Function

    ''' <summary>
    ''' Builds the UPDATE for a changed customer, matched by UID. It rewrites the same columns as
    ''' insertCust except CardTypeId and CardRecordID, so the local record id that Export rows refer
    ''' to survives updates. Updated=1 marks the card as seen in this run.
    ''' </summary>
    Private Function updateCust(cust As te.Contact.Customer) As String
        If cust.Addresses Is Nothing Then
            updateCust =
                      "Update Cards set CardID = '" & qOut(cust.DisplayID) & "', " &
                      "CardIdentification='" & qOut(cust.RowVersion) & "'," &
                      "Name = '" & cardCustName(cust) & "', " &
                      "CompName = '" & qOut(CStr(cust.CompanyName)) & "', " &
                      "LastName = '" & qOut(CStr(cust.LastName)) & "', " &
                      "FirstName = '" & qOut(CStr(cust.FirstName)) & "', " &
                      "IsIndividual = '" & cust.IsIndividual & "', " &
                      "IsInactive = '" & IIf(cust.IsActive, "N", "C") & "', " &
                      "ABN = '" & qOut(notNull(cust.SellingDetails.ABN)) & "', " &
                      "TaxcodeID = " & If(cust.SellingDetails.TaxCode IsNot Nothing, findTaxCodeId(cust.SellingDetails.TaxCode.UID.ToString()), 0) & "," &
                      "AccountID = " & If(cust.SellingDetails.IncomeAccount IsNot Nothing, findAccountId(cust.SellingDetails.IncomeAccount.UID.ToString()), 0) & "," &
                      "UID = '" & cust.UID.ToString() & "'," &
                      "UseTaxCode = '" & IIf(cust.SellingDetails.UseCustomerTaxCode, "Y", "N") & "', " &
                      "Updated = 1 " & "where UID = '" & cust.UID.ToString() & "'"
        Else
            ' Address columns are rewritten from the first address only when the card has an
            ' address list. Otherwise the stored address values are left as they are.
            updateCust =
                      "Update Cards set CardID = '" & qOut(cust.DisplayID) & "', " &
                      "CardIdentification='" & qOut(cust.RowVersion) & "'," &
                      "Name = '" & cardCustName(cust) & "', " &
                      "CompName = '" & qOut(CStr(cust.CompanyName)) & "', " &
                      "LastName = '" & qOut(CStr(cust.LastName)) & "', " &
                      "FirstName = '" & qOut(CStr(cust.FirstName)) & "', " &
                      "IsIndividual = '" & cust.IsIndividual & "', " &
                      "IsInactive = '" & IIf(cust.IsActive, "N", "C") & "', " &
                      "ABN = '" & qOut(notNull(cust.SellingDetails.ABN)) & "', " &
                      "TaxcodeID = " & If(cust.SellingDetails.TaxCode IsNot Nothing, findTaxCodeId(cust.SellingDetails.TaxCode.UID.ToString()), 0) & "," &
                      "AccountID = " & If(cust.SellingDetails.IncomeAccount IsNot Nothing, findAccountId(cust.SellingDetails.IncomeAccount.UID.ToString()), 0) & "," &
                      "Street= '" & qOut(notNull(cust.Addresses(0).Street)) & "'," &
                      "City = '" & qOut(notNull(cust.Addresses(0).City)) & "'," &
                      "State = '" & qOut(notNull(cust.Addresses(0).State)) & "'," &
                      "PostCode = '" & qOut(notNull(cust.Addresses(0).PostCode)) & "'," &
                      "Phone1 = '" & qOut(notNull(cust.Addresses(0).Phone1)) & "'," &
                      "Phone2 = '" & qOut(notNull(cust.Addresses(0).Phone2)) & "'," &
                      "Phone3 = '" & qOut(notNull(cust.Addresses(0).Phone3)) & "'," &
                      "Fax = '" & qOut(notNull(cust.Addresses(0).Fax)) & "'," &
                      "Email = '" & qOut(notNull(cust.Addresses(0).Email)) & "'," &
                      "UID = '" & cust.UID.ToString() & "'," &
                      "UseTaxCode = '" & IIf(cust.SellingDetails.UseCustomerTaxCode, "Y", "N") & "', " &
                      "Updated = 1 " & "where UID = '" & cust.UID.ToString() & "'"
        End If

        Return updateCust
    End Function
    ''' <summary>
    ''' Supplier counterpart of insertCust, typed 'S'. Tax code, ABN, expense account and the
    ''' use-tax-code flag come from BuyingDetails. cardSupplName does not double quotes, unlike
    ''' cardCustName, so its result is wrapped in qOut here.
    ''' </summary>
    Private Function insertSuppl(suppl As te.Contact.Supplier) As String
        If suppl.Addresses Is Nothing Then
            insertSuppl = "Insert Into Cards  (CardID, CardTypeId, CardRecordID,CardIdentification, Name, CompName, LastName, FirstName, IsIndividual, IsInactive, TaxcodeID ,ABN, AccountID, UseTaxCode, UID, Updated) values ('" &
                qOut(suppl.DisplayID) & "','S'," &
                getId("Cards").ToString() & ",'" &
                                        qOut(suppl.RowVersion) & "','" &
                                        qOut(cardSupplName(suppl)) & "','" &
                                        qOut(notNull(CStr(suppl.CompanyName))) & "','" &
                                        qOut(notNull(CStr(suppl.LastName))) & "','" &
                                        qOut(notNull(CStr(suppl.FirstName))) & "','" &
                                        suppl.IsIndividual & "','" &
                                        IIf(suppl.IsActive, "N", "C") & "','" &
                                        If(suppl.BuyingDetails.TaxCode IsNot Nothing, findTaxCodeId(suppl.BuyingDetails.TaxCode.UID.ToString()), 0) & "','" &
                                        qOut(notNull(suppl.BuyingDetails.ABN)) & "'," &
                                        If(suppl.BuyingDetails.ExpenseAccount IsNot Nothing, findAccountId(suppl.BuyingDetails.ExpenseAccount.UID.ToString()), 0) & ",'" &
                                        IIf(suppl.BuyingDetails.UseSupplierTaxCode, "Y", "N") & "','" & suppl.UID.ToString() & "' ,1)"
        Else
            ' The address branch copies only the first entry of Addresses, as insertCust does.
            insertSuppl = "Insert Into Cards  (CardID, CardTypeId, CardRecordID,CardIdentification, Name, CompName, LastName, FirstName, IsIndividual, IsInactive, TaxcodeID ,ABN, AccountID, Street, City,  State, PostCode, Phone1, Phone2, Phone3, Fax, email, UseTaxCode, UID, Updated) values ('" &
                qOut(suppl.DisplayID) & "','S'," &
                getId("Cards").ToString() & ",'" &
                            qOut(suppl.RowVersion) & "','" &
                            qOut(CStr(cardSupplName(suppl))) & "','" &
                            qOut(notNull(CStr(suppl.CompanyName))) & "','" &
                            qOut(notNull(CStr(suppl.LastName))) & "','" &
                            qOut(notNull(CStr(suppl.FirstName))) & "','" &
                            suppl.IsIndividual & "','" &
                            IIf(suppl.IsActive, "N", "C") & "','" &
                            If(suppl.BuyingDetails.TaxCode IsNot Nothing, findTaxCodeId(suppl.BuyingDetails.TaxCode.UID.ToString()), 0) & "','" &
                            qOut(notNull(suppl.BuyingDetails.ABN)) & "'," &
                            If(suppl.BuyingDetails.ExpenseAccount IsNot Nothing, findAccountId(suppl.BuyingDetails.ExpenseAccount.UID.ToString()), 0) & ",'" &
                                qOut(notNull(suppl.Addresses(0).Street)) & "','" &
                                qOut(notNull(suppl.Addresses(0).City)) & "','" &
                                qOut(notNull(suppl.Addresses(0).State)) & "','" &
                                qOut(notNull(suppl.Addresses(0).PostCode)) & "','" &
                                qOut(notNull(suppl.Addresses(0).Phone1)) & "','" &
                                qOut(notNull(suppl.Addresses(0).Phone2)) & "','" &
                                qOut(notNull(suppl.Addresses(0).Phone3)) & "','" &
                                qOut(notNull(suppl.Addresses(0).Fax)) & "','" &
                                qOut(notNull(suppl.Addresses(0).Email)) & "','" &
                                IIf(suppl.BuyingDetails.UseSupplierTaxCode, "Y", "N") & "','" & suppl.UID.ToString() & "' ,1)"

        End If

    End Function

    ''' <summary>
    ''' Builds the UPDATE for a changed supplier, matched by UID. CardTypeId and CardRecordID are
    ''' left untouched so existing references to the card stay valid. Updated=1 marks it as seen in
    ''' this run.
    ''' </summary>
    Private Function updateSuppl(suppl As te.Contact.Supplier) As String
        If suppl.Addresses Is Nothing Then
            updateSuppl = "Update Cards set CardID = '" & qOut(suppl.DisplayID) & "'," &
                                    "CardIdentification='" & qOut(suppl.RowVersion) & "'," &
                                    "Name = '" & qOut(CStr(cardSupplName(suppl))) & "'," &
                                    "CompName = '" & qOut(suppl.CompanyName) & "'," &
                                    "LastName = '" & qOut(suppl.LastName) & "'," &
                                    "FirstName = '" & qOut(suppl.FirstName) & "'," &
                                    "IsIndividual = '" & suppl.IsIndividual & "'," &
                                    "IsInactive = '" & IIf(suppl.IsActive, "N", "C") & "'," &
                                    "TaxcodeID = " & If(suppl.BuyingDetails.TaxCode IsNot Nothing, findTaxCodeId(suppl.BuyingDetails.TaxCode.UID.ToString()), 0) & "," &
                                    "ABN = '" & qOut(CStr(suppl.BuyingDetails.ABN)) & "'," &
                                    "AccountID = " & If(suppl.BuyingDetails.ExpenseAccount IsNot Nothing, findAccountId(suppl.BuyingDetails.ExpenseAccount.UID.ToString()), 0) & "," &
                                    "UID = '" & suppl.UID.ToString() & "'," &
                                    "UseTaxCode = '" & IIf(suppl.BuyingDetails.UseSupplierTaxCode, "Y", "N") & "', " &
                                    "Updated = 1 " & "where UID = '" & suppl.UID.ToString() & "'"
        Else
            ' Address columns are rewritten only when the supplier carries an address list, taking
            ' the first entry.
            updateSuppl = "Update Cards set CardID = '" & qOut(suppl.DisplayID) & "'," &
                                    "CardIdentification='" & qOut(suppl.RowVersion) & "'," &
                                    "Name = '" & qOut(CStr(cardSupplName(suppl))) & "'," &
                                    "CompName = '" & qOut(suppl.CompanyName) & "'," &
                                    "LastName = '" & qOut(suppl.LastName) & "'," &
                                    "FirstName = '" & qOut(suppl.FirstName) & "'," &
                                    "IsIndividual = '" & suppl.IsIndividual & "'," &
                                    "IsInactive = '" & IIf(suppl.IsActive, "N", "C") & "'," &
                                    "TaxcodeID = " & If(suppl.BuyingDetails.TaxCode IsNot Nothing, findTaxCodeId(suppl.BuyingDetails.TaxCode.UID.ToString()), 0) & "," &
                                    "ABN = '" & qOut(CStr(suppl.BuyingDetails.ABN)) & "'," &
                                    "AccountID = " & If(suppl.BuyingDetails.ExpenseAccount IsNot Nothing, findAccountId(suppl.BuyingDetails.ExpenseAccount.UID.ToString()), 0) & "," &
                                    "Street= '" & qOut(notNull(suppl.Addresses(0).Street)) & "'," &
                                    "City = '" & qOut(notNull(suppl.Addresses(0).City)) & "'," &
                                    "State = '" & qOut(notNull(suppl.Addresses(0).State)) & "'," &
                                    "PostCode = '" & qOut(notNull(suppl.Addresses(0).PostCode)) & "'," &
                                    "Phone1 = '" & qOut(notNull(suppl.Addresses(0).Phone1)) & "'," &
                                    "Phone2 = '" & qOut(notNull(suppl.Addresses(0).Phone2)) & "'," &
                                    "Phone3 = '" & qOut(notNull(suppl.Addresses(0).Phone3)) & "'," &
                                    "Fax = '" & qOut(notNull(suppl.Addresses(0).Fax)) & "'," &
                                    "Email = '" & qOut(notNull(suppl.Addresses(0).Email)) & "'," &
                                     "UID = '" & suppl.UID.ToString() & "'," &
                                    "UseTaxCode = '" & IIf(suppl.BuyingDetails.UseSupplierTaxCode, "Y", "N") & "', " &
                                    "Updated = 1 " & "where UID = '" & suppl.UID.ToString() & "'"

        End If

    End Function

    ''' <summary>
    ''' Rebuilds derived tables from Cards after an import. Cards left at updated=0 are flagged
    ''' inactive 'Y'. For tbl=1, Customers is emptied and refilled from type 'C' cards; for tbl=2,
    ''' Suppliers is emptied and refilled from type 'S' cards, with renamed id and account columns.
    ''' Address is then emptied and refilled from every card of both types, with location set to 1.
    ''' The first failing step stops the rest and is logged with its Erl label.
    ''' </summary>
    Private Sub createCustSuppTables(ByVal tbl As Integer)
        Dim sqlStr As String = ""
        Try
1:
            ' Must run before the copies so that Customers and Suppliers inherit the inactive flag
            ' of cards not returned by the last import.
            sqlStr = "Update Cards set isInactive='Y' where updated = 0"
            executeSql(sqlStr, dbName)

2:
            If tbl = 1 Then
                sqlStr = "Delete from Customers"
                executeSql(sqlStr, dbName)
                sqlStr = "Insert Into Customers " &
        " Select  Cardid as CustomerID, CardRecordID, CardIdentification, Name, LastName, FirstName, IsIndividual, IsInactive, TaxcodeID, ABN, AccountID as incomeAccountid, " &
       "UseTaxCode as  UseCustomerTaxCode, UID, Updated from cards where cardtypeID='C'"

                executeSql(sqlStr, dbName)
3:

            ElseIf tbl = 2 Then
                sqlStr = "Delete from Suppliers"
                executeSql(sqlStr, dbName)
                sqlStr = "Insert Into Suppliers " &
       " Select  Cardid as SupplierID, CardRecordID, CardIdentification, Name, LastName, FirstName, IsIndividual, IsInactive, TaxcodeID, ABN, AccountID as ExpenseAccountid, " &
      "UseTaxCode as  UseSupplierTaxCode,  UID, Updated from cards where cardtypeID='S'"

                executeSql(sqlStr, dbName)
4:
            End If

            ' Address is rebuilt from all cards whatever tbl is, so importing either customers or
            ' suppliers refreshes addresses for both.
            sqlStr = "Delete from Address"
            executeSql(sqlStr, dbName)

            sqlStr = "Insert Into Address " &
       " Select  CardRecordID,Street, City,  State, PostCode, Phone1, Phone2, Phone3, Fax, email from cards"

            executeSql(sqlStr, dbName)
5:

            ' Applied to every Address row after the copy, since Cards has no location column to
            ' copy from.
            sqlStr = "Update Address set location=1"
            executeSql(sqlStr, dbName)

        Catch ex As Exception
            writeToLog(String.Format(Erl() & "createCustSuppTables - {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Walks the snapshot taken before paging. A row still at Updated=1 was not marked 2 by
    ''' checkUID, meaning the API did not return that card in this run, so its stored Updated is set
    ''' to 0. createCustSuppTables then flags it inactive. Rows marked 2 keep their stored flag.
    ''' Rows that were already 0 need no change.
    ''' </summary>
    Private Function checkDeletedRec(aTable As DataTable)
        Dim i As Integer = 0
        Dim sqlStr As String = ""
        With aTable
            For i = 0 To .Rows.Count - 1
                If aTable.Rows(i).Item("Updated") = 1 Then
                    sqlStr = "Update cards set updated=0 where uid='" & aTable.Rows(i)("uid") & "'"

                    executeSql(sqlStr, dbName)
                Else

                End If
            Next

        End With

    End Function

    ''' <summary>
    ''' Exports undated customer rows of the Export table as sale miscellaneous invoices.
    ''' Consecutive rows sharing a Transtamp form one invoice. The first row of a group fills the
    ''' header, and every row adds a line. The previous group is sent when the stamp changes, and
    ''' the last group after the loop. A group is skipped when any of its rows failed, and its rows
    ''' stay undated, so the next run selects them again. The function returns True unless the setup
    ''' itself throws.
    ''' </summary>
    Private Function sendDebtorsDocs(ByVal worker As BackgroundWorker) As Boolean

        Dim dbTransStamp As String = ""
        Dim exitOnL1 As Boolean = True
        Dim errFound As Boolean = False

        Try
            Dim sqlStr As String = ""
            Dim custTable As DataTable = keepAccessTable("SELECT * from Cards where Cardtypeid='C'", dbName)

            Dim aCustomerService As New Services.Sale.MiscellaneousInvoiceService(_configuration, Nothing, _oAuthKeyService)
            Dim inv As New Version2.Sale.MiscellaneousInvoice

1:

            Dim invLines As New List(Of Version2.Sale.MiscellaneousInvoiceLine)()
2:

            'sorted by Transtamp to avoid repeating invoice
            sqlStr = "select * from export where exportdate is null and cardtype='C' order by Transtamp, seq "

            Dim aDT As DataTable = getAccessTable(sqlStr, dbName)
            ' Nothing to send is not an error; the function still returns True.
            If aDT.Rows.Count = 0 Then
                worker.ReportProgress(0, "No Debtor invoice invoices to export")
                writeToLog(String.Format("No debtor transaction to export"))
            Else

                ' Sends one finished invoice: it attaches the collected lines, inserts the
                ' invoice, and on success dates its export rows. The lambda reads the captured
                ' dbTransStamp at call time, so it must be called before dbTransStamp moves on to
                ' the next group. An API rejection is logged with the first error's details and
                ' sets errFound.
                Dim invSa As Action(Of te.Sale.MiscellaneousInvoice, List(Of Version2.Sale.MiscellaneousInvoiceLine)) =
                Sub(invoice, invoicelines)
                    invoice.Lines = invoicelines
                    Try
                        aCustomerService.Insert(_companyFile, invoice, _credentials)
                        setExportDate(dbTransStamp)
                    Catch ex As ApiCommunicationException

                        Try
                            Dim detailsStr As String = ""
                            If ex.Errors(0) IsNot Nothing Then
                                detailsStr = ex.Errors(0).AdditionalDetails & " " &
                                             ex.Errors(0).Message
                            Else
                                detailsStr = ex.Message

                            End If

                            errFound = True
                            writeToLog(
                                String.Format("Problem sending debtor transaction - {0} - {1}",
                                              invoice.JournalMemo, detailsStr))
                            worker.ReportProgress(0, "Debtor invoice error : -" & invoice.JournalMemo)
                        Catch erx As Exception
                            MsgBox("Error " & Str(erx.InnerException), MsgBoxStyle.OkOnly, Nothing)
                            errFound = True
                        End Try

                    End Try
                End Sub
5:
                For Each aRow As DataRow In aDT.Rows
                    Dim rowErr As Boolean = False
                    Try

                        ' A change of Transtamp starts a new document. Because rows arrive ordered
                        ' by Transtamp, each stamp's rows are contiguous.
                        If dbTransStamp <> aRow("Transtamp") Then
                            ' The previous group is sent only when one exists and none of its rows
                            ' failed. errFound is then cleared for the new group.
                            If dbTransStamp <> "" And errFound = False Then
                                invSa(inv, invLines)
                            End If
                            errFound = False
                            Dim custLink As New te.Contact.CustomerLink

                            ' findNVal maps the row's CardId to the card UID through CardRecordId
                            ' in the customer snapshot. An empty result means the card is not
                            ' stored, and throwing marks the group failed.
                            sqlStr = findNVal(custTable, aRow("CardId"))
6:
                            If sqlStr = "" Then
                                Throw New Exception("Wrong account Id for Debtor " & aRow("CardName"))
                            End If

                            custLink.UID = Guid.Parse(sqlStr)
                            worker.ReportProgress(0, "Debtors invoices: -" & inv.Number)

                            inv.Customer = custLink
7:
                            ' The invoice number is cut to its first 8 characters, so "ABCDEFGHIJ"
                            ' is sent as "ABCDEFGH".
                            inv.Number = NumTrim(aRow("InvNumber").ToString())
16:
                            inv.Date = aRow("Trandate")
17:
                            ' Debtor invoices are always sent tax-inclusive. The creditor
                            ' documents below decide this from GSTAmount instead.
                            inv.IsTaxInclusive = True
18:
                            inv.JournalMemo = aRow("Trandescr")
19:
                            inv.CustomerPurchaseOrderNumber = aRow("QuoteNo")

20:

                            If Not _categoryID = "" Then
                                Dim categoryLink As New te.GeneralLedger.CategoryLink()
                                categoryLink.UID = Guid.Parse(_categoryID)
                                inv.Category = categoryLink
                            End If
21:
                            ' Updated only after the previous invoice has been sent, because invSa
                            ' uses this value to date that invoice's rows.
                            dbTransStamp = aRow("Transtamp")
                            ' A fresh list for the new group. The invoice object itself is reused,
                            ' and its header fields are overwritten.
                            invLines = New List(Of Version2.Sale.MiscellaneousInvoiceLine)
                        End If
8:
                        Dim invLine As New Version2.Sale.MiscellaneousInvoiceLine()
                        invLine.Description = aRow("AccDescr")

                        ' Rounded to cents with midpoints away from zero, so 0.125 becomes 0.13.
                        ' Creditor lines are passed unrounded.
                        invLine.Total = Math.Round(aRow("Amount"), 2, MidpointRounding.AwayFromZero)

                        Dim accountLink As New te.GeneralLedger.AccountLink()
9:
                        ' findTVal reads the account UID from the cached Accounts table by
                        ' AccountNumber. An empty result means the account has not been
                        ' downloaded.
                        sqlStr = findTVal("UID", "AccountNumber", aRow("Account"))
                        If sqlStr = "" Then
                            Throw New Exception("Wrong account Id for " & aRow("Account"))
                        End If

                        accountLink.UID = Guid.Parse(sqlStr)
                        invLine.Account = accountLink

                        Dim taxCodeLink As New te.GeneralLedger.TaxCodeLink()

10:
                        ' The line's tax code is the one stored on its account, so every line uses
                        ' its account's tax code. An account stored without one makes the row, and
                        ' thus the whole group, fail.
                        sqlStr = findTVal("TaxcodeUID", "AccountNumber", aRow("Account"))
                        If sqlStr = "" Then
                            Throw New Exception("Wrong Taxcode for " & aRow("Account"))
                        End If
                        taxCodeLink.UID = Guid.Parse(sqlStr)
11:
                        invLine.TaxCode = taxCodeLink

12:
                        ' The same job is attached to every line when findjobcat resolved one.
                        If Not _jobID = "" Then
                            Dim jobLink As New te.GeneralLedger.JobLink
                            jobLink.UID = Guid.Parse(_jobID)
                            invLine.Job = jobLink

                        End If

14:
                        invLines.Add(invLine)
                    Catch ex As ApiCommunicationException
                        rowErr = True
                        Dim detailsStr As String = ""
                        writeToLog(" - send Debtors Docs_ - " & dbTransStamp & " " & ex.Message)
                        If ex.Errors(0) IsNot Nothing Then
                            detailsStr = ex.Errors(0).AdditionalDetails & " " &
                                         ex.Errors(0).Message
                            detailsStr = ex.Message
                        End If

                        ' Any row failure marks the current group as failed, so it is not sent and
                        ' its rows stay undated. locErr carries the failure to SetCompany.
                        errFound = True
                        locErr = True
                    Catch ex As Exception
                        rowErr = True
                        writeToLog("send Debtors Docs - " & dbTransStamp & " " & ex.Message)
                        errFound = True
                        locErr = True
                    End Try
                Next

15:
                ' The last group has no following stamp change, so it is sent here under the same
                ' no-error condition.
                If dbTransStamp <> "" And errFound = False Then
                    invSa(inv, invLines)
                End If
            End If

        Catch ex As Exception
            exitOnL1 = False
            writeToLog("send Debtors Docs - " & dbTransStamp & " " & ex.Message)
            locErr = True
        End Try

        Return exitOnL1
    End Function

    ''' <summary>
    ''' Same grouping scheme as sendDebtorsDocs, for supplier rows with Amount &gt;= 0, sent as
    ''' purchase miscellaneous bills. supplierDebit plays the role of errFound. The bill Number
    ''' comes from QuoteNo, cut to 8 characters, and the supplier's own invoice number from
    ''' InvNumber. Line totals are sent unrounded.
    ''' </summary>
    Private Function sendCreditorInv(ByVal worker As BackgroundWorker) As Boolean
        Dim dbTransStamp As String = ""
        Dim exitOnL1 As Boolean = True
        Dim supplierDebit As Boolean = False

        Try
            Dim sqlStr As String = ""
            Dim custTable As DataTable = keepAccessTable("SELECT * from Cards where Cardtypeid='S'", dbName)


            Dim billService As New Services.Purchase.MiscellaneousBillService(_configuration, Nothing, _oAuthKeyService)
            Dim bill As New Version2.Purchase.MiscellaneousBill

1:
            Dim invLines As New List(Of Version2.Purchase.MiscellaneousBillLine)()

            'sorted by Transtamp to avoid repeating invoice

            sqlStr = "select * from export where exportdate is null  and cardtype='S' and amount >= 0 order by Transtamp, seq "


            Dim aDT As DataTable = getAccessTable(sqlStr, dbName)
            If aDT.Rows.Count = 0 Then
                worker.ReportProgress(0, "No creditor invoice to export")
                writeToLog(String.Format("No creditor invoices to export"))
            Else

2:

                ' Sends one finished bill and dates its rows through the captured dbTransStamp on
                ' success. A rejection sets supplierDebit, which keeps the rows undated for the
                ' next run.
                Dim invSa As Action(Of te.Purchase.MiscellaneousBill, List(Of Version2.Purchase.MiscellaneousBillLine)) =
                    Sub(invoice, invoiceLines)
                        invoice.Lines = invoiceLines
                        Try
                            billService.Insert(_companyFile, invoice, _credentials)
                            setExportDate(dbTransStamp)
                        Catch ex As ApiCommunicationException
                            Try
                                Dim detailsStr As String = ""
                                If ex.Errors(0) IsNot Nothing Then
                                    detailsStr = ex.Errors(0).AdditionalDetails & " " &
                                                 ex.Errors(0).Message
                                Else
                                    detailsStr = ex.Message

                                End If
                                supplierDebit = True
                                writeToLog(String.Format("Problem sending creditor invoice - {0} - {1}",
                                                  invoice.JournalMemo, detailsStr))
                                worker.ReportProgress(0, "Creditor invoice error : -" & invoice.JournalMemo)
                            Catch erx As Exception
                                MsgBox("Error " & Str(erx.InnerException), MsgBoxStyle.OkOnly, Nothing)
                                supplierDebit = True
                            End Try
                        End Try
                    End Sub

5:
                For Each rowObj As Object In aDT.Rows
                    Try
                        Dim aRow As DataRow = rowObj
                        Dim rowErr As Boolean = False
                        If dbTransStamp <> aRow("Transtamp") Then
6:
                            ' The previous bill is sent only if it exists and none of its rows
                            ' failed. The flag is then cleared for the new group.
                            If dbTransStamp <> "" And supplierDebit = False Then
                                invSa(bill, invLines)
                            End If

                            supplierDebit = False
7:
                            Dim suppLink As New te.Contact.SupplierLink
                            worker.ReportProgress(0, "Creditor invoices: -" & bill.Number)

                            sqlStr = findNVal(custTable, aRow("CardId"))

                            If sqlStr = "" Then
                                Throw New Exception("Wrong account Id for Creditor " & aRow("CardName"))
                            End If
8:
                            suppLink.UID = Guid.Parse(sqlStr)
                            bill.Supplier = suppLink
9:

                            bill.Number = NumTrim(aRow("QuoteNo").ToString())
                            bill.SupplierInvoiceNumber = aRow("InvNumber")
                            bill.Date = aRow("Trandate")
                            ' The header row's GSTAmount decides the mode for the whole bill. A
                            ' header row with GSTAmount 0 makes the bill tax-exclusive; any other
                            ' value makes it tax-inclusive.
                            If aRow("GSTAmount") = 0 Then
                                bill.IsTaxInclusive = False
                            Else
                                bill.IsTaxInclusive = True
                            End If

                            ' This changes only the in-memory row. What marks the database is
                            ' setExportDate after a successful insert.
                            aRow("ExportDate") = Now()
                            bill.JournalMemo = aRow("Trandescr")

                            ' Moved to the new stamp only after the previous bill was sent,
                            ' because invSa reads it to date that bill's rows.
                            dbTransStamp = aRow("Transtamp")

                            If Not _categoryID = "" Then
                                Dim categoryLink As New te.GeneralLedger.CategoryLink()
10:
                                categoryLink.UID = Guid.Parse(_categoryID)
                                bill.Category = categoryLink
                            End If
11:

                            invLines = New List(Of Version2.Purchase.MiscellaneousBillLine)

                        End If

                        Dim invLine As New Version2.Purchase.MiscellaneousBillLine()

                        invLine.Description = aRow("AccDescr")
                        invLine.Total = aRow("Amount")
                        Dim accountLink As New te.GeneralLedger.AccountLink()

                        ' Account UID and, below, tax code UID are both taken from the cached
                        ' Accounts row matching the line's account number. A missing value makes
                        ' the row and its group fail.
                        sqlStr = findTVal("UID", "AccountNumber", aRow("Account"))
                        If sqlStr = "" Then
                            Throw New Exception("Wrong account Id for " & aRow("Account"))
                        End If
12:
                        accountLink.UID = Guid.Parse(sqlStr)
                        invLine.Account = accountLink

                        Dim taxCodeLink As New te.GeneralLedger.TaxCodeLink()

                        sqlStr = findTVal("TaxcodeUID", "AccountNumber", aRow("Account"))

                        If sqlStr = "" Then
                            Throw New Exception("Wrong Taxcode for " & aRow("Account"))
                        End If
14:
                        taxCodeLink.UID = Guid.Parse(sqlStr)
                        invLine.TaxCode = taxCodeLink

                        If Not _jobID = "" Then
                            Dim jobLink As New te.GeneralLedger.JobLink
                            jobLink.UID = Guid.Parse(_jobID)
                            invLine.Job = jobLink

                        End If
15:
                        invLines.Add(invLine)

                    Catch ex As ApiCommunicationException
                        Dim detailsStr As String = ""
                        writeToLog("Send Creditors Invoice - " & dbTransStamp & " " & ex.Message)
                        If ex.Errors(0) IsNot Nothing Then
                            detailsStr = ex.Errors(0).AdditionalDetails & " " &
                                         ex.Errors(0).Message
                            detailsStr = ex.Message
                        End If

                        ' Any row failure keeps the whole current bill from being sent and flags
                        ' locErr for SetCompany.
                        supplierDebit = True
                        locErr = True
                    Catch ex As Exception
                        writeToLog(String.Format("send Creditors Docs - {0}", ex.Message))
                        locErr = True
                        supplierDebit = True
                    End Try
                Next

                ' Sends the final group, which no stamp change triggered.
                If dbTransStamp <> "" And supplierDebit = False Then
16:
                    invSa(bill, invLines)
                End If
            End If

        Catch ex As Exception
            exitOnL1 = False
            writeToLog(String.Format("send Creditors Docs - {0}", ex.Message))
            locErr = True
        End Try

        Return exitOnL1
    End Function

    ''' <summary>
    ''' Same grouping scheme for supplier rows with a negative Amount, sent as purchase
    ''' miscellaneous purchase orders. The header uses QuoteNo cut to 8 characters as Number and
    ''' InvNumber as the supplier invoice number. IsReportable is set to False, and tax inclusivity
    ''' depends on whether GSTAmount is 0. Rows of a failed group stay undated for the next run.
    ''' </summary>
    Private Function sendCreditorReq(ByVal worker As BackgroundWorker) As Boolean
        Dim dbTransStamp As String = ""
        Dim exitOnL1 As Boolean = True
        Dim supplierDebit As Boolean = False

        Try
            Dim sqlStr As String = ""
            Dim custTable As DataTable = keepAccessTable("SELECT * from Cards where Cardtypeid='S'", dbName)

            Dim aService As New Services.Purchase.MiscellaneousPurchaseOrderService(_configuration, Nothing, _oAuthKeyService)

            Dim req As New Version2.Purchase.MiscellaneousPurchaseOrder

1:
            Dim invLines As New List(Of Version2.Purchase.MiscellaneousPurchaseOrderLine)()

            'sorted by Transtamp to avoid repeating invoice

            sqlStr = "select * from export where exportdate is null and cardtype='S' and amount < 0 order by Transtamp, seq "

            Dim aDT As DataTable = getAccessTable(sqlStr, dbName)
            If aDT.Rows.Count = 0 Then
                worker.ReportProgress(0, "No creditor requests to export")
                writeToLog(String.Format("No creditor requests to export"))
            Else

2:
                Dim invSa As Action(Of te.Purchase.MiscellaneousPurchaseOrder, List(Of Version2.Purchase.MiscellaneousPurchaseOrderLine)) =
                Sub(reqt, reqtLines)

                    ' The collected lines are assigned as an array, unlike the invoice and bill
                    ' senders, which assign the list.
                    reqt.Lines = reqtLines.ToArray()

                    Try
                        aService.Insert(_companyFile, reqt, _credentials)
                        setExportDate(dbTransStamp)

                    Catch ex As ApiCommunicationException
                        Try
                            Dim detailsStr As String = ""
                            If ex.Errors(0) IsNot Nothing Then
                                detailsStr = ex.Errors(0).AdditionalDetails & " " &
                                             ex.Errors(0).Message
                            Else
                                detailsStr = ex.Message

                            End If
                            supplierDebit = True
                            writeToLog(String.Format("Problem sending creditor order - {0} - {1}",
                                                  reqt.JournalMemo, detailsStr))
                            worker.ReportProgress(0, "Creditor order error : -" & reqt.JournalMemo)
                        Catch erx As Exception
                            MsgBox("Error " & Str(erx.InnerException), MsgBoxStyle.OkOnly, Nothing)
                            supplierDebit = True
                        End Try
                    End Try
                End Sub

5:
                For Each rowObj As Object In aDT.Rows
                    Try
                        Dim aRow As DataRow = rowObj
                        Dim rowErr As Boolean = False

                        If dbTransStamp <> aRow("Transtamp") Then

6:
                            ' Sends the previous order only when one exists and none of its rows
                            ' failed.
                            If dbTransStamp <> "" And supplierDebit = False Then
                                invSa(req, invLines)
                            End If
                            supplierDebit = False
7:
                            Dim suppLink As New te.Contact.SupplierLink
                            worker.ReportProgress(0, "Creditor invoices: -" & req.Number)

                            sqlStr = findNVal(custTable, aRow("CardId"))

                            If sqlStr = "" Then
                                Throw New Exception("Wrong account Id for Creditor " & aRow("CardName"))
                            End If
8:
                            suppLink.UID = Guid.Parse(sqlStr)
                            req.Supplier = suppLink
9:

                            req.Number = NumTrim(aRow("QuoteNo").ToString())
                            req.SupplierInvoiceNumber = aRow("InvNumber")
                            req.Date = aRow("Trandate")
                            req.IsReportable = False
                            ' Tax-exclusive only when the header row has no GST amount, as for
                            ' bills.
                            If aRow("GSTAmount") = 0 Then
                                req.IsTaxInclusive = False
                            Else
                                req.IsTaxInclusive = True
                            End If

                            aRow("ExportDate") = Now()
                            req.JournalMemo = aRow("Trandescr")

                            ' Updated after sending the previous order, because invSa dates rows
                            ' through this captured value.
                            dbTransStamp = aRow("Transtamp")
                            If Not _categoryID = "" Then
                                Dim categoryLink As New te.GeneralLedger.CategoryLink()
10:
                                categoryLink.UID = Guid.Parse(_categoryID)
                                req.Category = categoryLink
                            End If
11:
                            invLines = New List(Of Version2.Purchase.MiscellaneousPurchaseOrderLine)

                        End If

                        Dim aLine As New Version2.Purchase.MiscellaneousPurchaseOrderLine()

                        aLine.Description = aRow("AccDescr")
                        ' The negative amount is passed through unchanged, so an Amount of -50
                        ' becomes a line total of -50.
                        aLine.Total = aRow("Amount")

                        Dim accountLink As New te.GeneralLedger.AccountLink()
                        sqlStr = findTVal("UID", "AccountNumber", aRow("Account"))
                        If sqlStr = "" Then
                            Throw New Exception("Wrong account Id for " & aRow("Account"))
                        End If
12:
                        accountLink.UID = Guid.Parse(sqlStr)
                        aLine.Account = accountLink

                        Dim taxCodeLink As New te.GeneralLedger.TaxCodeLink()

                        sqlStr = findTVal("TaxcodeUID", "AccountNumber", aRow("Account"))
                        If sqlStr = "" Then
                            Throw New Exception("Wrong Taxcode for " & aRow("Account"))
                        End If
14:
                        taxCodeLink.UID = Guid.Parse(sqlStr)
                        aLine.TaxCode = taxCodeLink
                        If Not _jobID = "" Then
                            Dim jobLink As New te.GeneralLedger.JobLink
                            jobLink.UID = Guid.Parse(_jobID)
                            aLine.Job = jobLink
                        End If
15:
                        invLines.Add(aLine)

                    Catch ex As ApiCommunicationException
                        Dim detailsStr As String = ""
                        writeToLog("Send Creditors request - " & dbTransStamp & " " & ex.Message)
                        If ex.Errors(0) IsNot Nothing Then
                            detailsStr = ex.Errors(0).AdditionalDetails & " " &
                                         ex.Errors(0).Message
                            detailsStr = ex.Message
                        End If

                        ' A failing row blocks the whole order and flags locErr.
                        supplierDebit = True
                        locErr = True
                    Catch ex As Exception
                        writeToLog("Send Credit request  - " & dbTransStamp & " " & ex.Message)
                        supplierDebit = True
                        locErr = True
                    End Try
                Next

                ' The final order is sent here under the same no-error rule.
                If dbTransStamp <> "" And supplierDebit = False Then
16:
                    invSa(req, invLines)
                End If
            End If
        Catch ex As Exception
            exitOnL1 = False
            writeToLog(String.Format("sendCreditorsDocs - {0}", ex.Message))
            locErr = True
        End Try

        Return exitOnL1
    End Function

    ''' <summary>
    ''' Returns the local Taxcodeid of the linked tax code, or 0 when the link is Nothing, not
    ''' stored, or the query fails. It reads the database rather than taxCodesDT. That way it sees
    ''' codes written moments earlier by loadTaxCodes, and taxCodesDT is not loaded for the inout 3
    ''' job.
    ''' </summary>
    Private Function findTaxId(ByVal TaxCode As te.GeneralLedger.TaxCodeLink) As Integer

        Dim taxC As Integer = 0
        Try
            If TaxCode IsNot Nothing Then
                Dim sqlStr = "select * from Taxcodes where UID='" & TaxCode.UID.ToString() & "'"
                Dim aDT As DataTable = getAccessTable(sqlStr, dbName)

                If aDT.Rows.Count <> 0 Then
                    Dim aRow As DataRow = aDT.Rows(0)
                    taxC = aRow("Taxcodeid")

                End If
            End If


        Catch ex As Exception
            writeToLog(String.Format("findTaxId - {0}", ex.Message))
            locErr = True
        End Try
        Return taxC
    End Function

    ''' <summary>
    ''' Returns the fieldSelect value of the first cached account whose fieldWhereName text equals
    ''' fieldVal exactly, with case and spaces significant. For example, ("UID", "AccountNumber",
    ''' "4-1000") gives that account's UID. The result is empty when nothing matches. A DBNull in
    ''' the selected column fails the string conversion, is logged, and leaves the result empty,
    ''' which callers treat as not found.
    ''' </summary>
    Private Function findTVal(ByVal fieldSelect As String, ByVal fieldWhereName As String, ByVal fieldVal As String) As String
        findTVal = ""
        Try

            Dim i As Integer = 0
            With accountsDT
                For i = 0 To .Rows.Count - 1

                    If accountsDT.Rows(i).Item(fieldWhereName).ToString = fieldVal Then

                        findTVal = accountsDT.Rows(i).Item(fieldSelect)
                        Exit For
                    End If

                Next

            End With
        Catch ex As Exception
            writeToLog(String.Format("findTVal - {0}", ex.Message))
            locErr = True

        End Try
    End Function

    ''' <summary>
    ''' Keeps at most the first 8 characters; shorter strings are returned unchanged.
    ''' </summary>
    Private Function NumTrim(ByVal str As String) As String

        If str.Length > 8 Then

            Return Left(str, 8)
        Else
            Return str
        End If

    End Function

    ''' <summary>
    ''' Finds a card's UID in the given snapshot by comparing CardRecordId as text with fieldVal.
    ''' The result is empty when there is no match or the lookup fails.
    ''' </summary>
    Private Function findNVal(ByVal tblName As DataTable, ByVal fieldVal As String) As String
        findNVal = ""
        Try

            Dim i As Integer = 0
            With tblName
                For i = 0 To tblName.Rows.Count - 1

                    If tblName.Rows(i).Item("CardRecordId").ToString = fieldVal Then

                        findNVal = tblName.Rows(i).Item("UID")
                        Exit For
                    End If

                Next

            End With
        Catch ex As Exception
            writeToLog(String.Format("findNVal - {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Maps an account UID to the local AccountId through the cached accountsDT, returning 0 when
    ''' not found. Card imports depend on this cache, which is why SetCompany refuses to run them
    ''' with an empty Accounts table.
    ''' </summary>
    Private Function findAccountId(ByVal AccCode As String) As Integer
        findAccountId = 0
        Dim i As Integer = 0
        Try
            With accountsDT
                For i = 0 To .Rows.Count - 1
                    If accountsDT.Rows(i).Item("UID") = AccCode Then

                        findAccountId = accountsDT.Rows(i).Item("AccountId")
                        Exit For
                    End If

                Next

            End With
        Catch ex As Exception
            writeToLog(String.Format("findAccountId - {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Maps a tax code UID to the local taxCodeId through the cached taxCodesDT, returning 0 when
    ''' not found or on error.
    ''' </summary>
    Private Function findTaxCodeId(ByVal taxCode As String) As Integer
        findTaxCodeId = 0
        Dim i As Integer = 0
        Try

            With taxCodesDT
                For i = 0 To .Rows.Count - 1
                    If taxCodesDT.Rows(i).Item("UID") = taxCode Then

                        findTaxCodeId = taxCodesDT.Rows(i).Item("taxCodeId")
                        Exit For
                    End If

                Next

            End With
        Catch ex As Exception
            writeToLog(String.Format("findTaxCodeId - {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Looks up a stored category's UID by CategoryID, with quotes doubled in the filter. It
    ''' returns an empty string for Nothing input, no match or a failed query.
    ''' </summary>
    Private Function findACategoryUID(ByVal CatID As String) As String

        Dim rslt As String = ""

        Try
            rslt = ""

            If CatID IsNot Nothing Then
                Dim sqlStr = "select * from Categories where CategoryID='" & qOut(CatID) & "'"
                Dim aDT As DataTable = getAccessTable(sqlStr, dbName)

                If aDT.Rows.Count <> 0 Then
                    Dim aRow As DataRow = aDT.Rows(0)
                    rslt = aRow("UID")

                End If
            End If
        Catch ex As Exception
            writeToLog(String.Format("findACategoryUID - {0}", ex.Message))
        End Try

        Return rslt
    End Function

    ''' <summary>
    ''' Turns Nothing into an empty string so it can be concatenated and passed to qOut safely; any
    ''' other string comes back unchanged.
    ''' </summary>
    Private Function notNull(str As String)
        Return If(str IsNot Nothing, str, "")
    End Function

    ''' <summary>
    ''' Dates every export row with this stamp, so all lines of one document are marked together.
    ''' Now() is written month first inside the # delimiters, as the database reads it.
    ''' </summary>
    Private Sub setExportDate(ByVal nexttran As Object)

        Try
            ' A failure here is only logged. A document accepted by the API whose rows could not
            ' be dated would then be selected again on the next run.
            executeSql("Update Export set ExportDate= #" & Now().ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "# where TranStamp='" & qOut(nexttran) & "'", dbName)
        Catch ex As Exception
            writeToLog(String.Format("setExportDate - {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes for SQL string literals, so "it's" becomes "it''s".
    ''' </summary>
    Private Function qOut(ByVal aline As String)
        Return Replace(aline, "'", "''")
    End Function

    ''' <summary>
    ''' Individuals become "Last, First", for example "Smith, Ann"; others use the company name. The
    ''' result already has quotes doubled, so callers insert it into SQL without another qOut.
    ''' </summary>
    Private Function cardCustName(ByVal card As te.Contact.Customer) As String
        If card.IsIndividual Then
            Return qOut(notNull(card.LastName) & ", " & notNull(card.FirstName))
        Else
            Return qOut(card.CompanyName)
        End If
    End Function

    ''' <summary>
    ''' Same naming rule as cardCustName, but the result is not quote-escaped. SQL builders wrap it
    ''' in qOut; the log messages use it as is.
    ''' </summary>
    Private Function cardSupplName(ByVal card As te.Contact.Supplier)
        If card.IsIndividual Then
            Return notNull(card.LastName) & ", " &
                   notNull(card.FirstName)
        Else
            Return card.CompanyName
        End If

    End Function

    ''' <summary>
    ''' Next id is the table's row count plus one: 1 for an empty table, 13 when 12 rows exist. If
    ''' the query fails, -1 is returned after logging.
    ''' </summary>
    Private Function getId(ByVal aTable As String) As Integer
        Dim idNumber As Integer = -1

        Dim sqlstr As String
        Try

            sqlstr = "select * from " & aTable
            Dim aDT As DataTable = getAccessTable(sqlstr, dbName)
            idNumber = 1

            If aDT.Rows.Count <> 0 Then

                idNumber = aDT.Rows.Count + 1
            End If
        Catch ex As Exception
            writeToLog(String.Format("getId - {0}", ex.Message))
        End Try

        Return idNumber
    End Function

    ''' <summary>
    ''' Appends one line to MYOBLoad.txt in the application folder. There is no error handling, so
    ''' an I/O failure propagates to the caller, even from inside its catch block.
    ''' </summary>
    Private Shared Sub writeToLog(ByVal msg As String, Optional ByVal isError As Boolean = True)
        Dim ipath = My.Application.Info.DirectoryPath.ToString
        File.AppendAllText(ipath + "\MYOBLoad.txt", msg + vbCrLf)
    End Sub
    ''' <summary>
    ''' Both delimiters are regular-expression patterns. The greedy group captures from the first
    ''' start match to the last end match on the line. For example, input "a[x]b[y]c" with "\[" and
    ''' "\]" gives "x]b[y". The result is an empty string when there is no match.
    ''' </summary>
    Private Shared Function extractSubstring(ByVal input As String, ByVal startsWith As String, ByVal endsWith As String) As String
        Dim result As String = ""
        Dim match As Match = Regex.Match(input, startsWith + "(.*)" + endsWith)
        If match.Success Then ' If successful 
            result = match.Groups(1).Value
        End If
        Return result
    End Function

    ''' <summary>
    ''' Connects on the first call, then runs one job chosen by inout. It returns False when the
    ''' connection fails or the job throws out to this method. Errors the loaders and senders catch
    ''' themselves do not change the result; they only reach the log and locErr.
    ''' </summary>
    Friend Function SetCompany(ByVal inout As Integer, worker As BackgroundWorker) As Boolean

        Dim canConnect As Boolean = True, cfName As String = ""
        Dim compUserName = "", compPassword = "", compFileName As String = "", proxy As String = "", serverAddress As String = ""
        Dim serverPort As String = "", CFUri As String = "", err2Msg2 As String = ""
        Dim jobBase As String = ""

        If Not compSet Then

            Try
                ' The API configuration is built only once per instance. Later calls reuse it even
                ' if connecting to the company file failed.
                If _configuration Is Nothing Then
                    _oAuthKeyService = Nothing
10:
                    ' Connection settings come from the enabled partner row of the settings
                    ' database. Until a company file is found, every SQL helper targets this
                    ' database.
                    dbName = Path.Combine(IniPath.DataPath, "MelneroUser.mdb")
                    Dim sqlqRY As String = "Select * from commspartners where partner='MYOB' and enabled=true"

                    Dim settTable As DataTable = getAccessTable(sqlqRY, dbName)
1:
                    ' With no matching row every setting stays empty. The code then falls through
                    ' to the local-server branch and later fails with "Please check Company and
                    ' File Names".
                    If settTable.Rows.Count <> 0 Then

                        Dim settingRow As DataRow = settTable.Rows(0)
                        ' Column roles: Identifier is the company name, Miscellaneous1 the file
                        ' name and Username/Password the company-file login. Miscellaneous2 and
                        ' Miscellaneous4 are the server address and port, or in cloud mode the
                        ' client id and secret. Miscellaneous5 selects cloud mode, Proxy names the
                        ' token file, and Address holds the job/category spec for findjobcat.
                        cfName = settingRow("Identifier")
                        compFileName = settingRow("Miscellaneous1")
                        compUserName = settingRow("Username")
                        compPassword = If(IsDBNull(settingRow("Password")), "", settingRow("Password"))
                        serverAddress = If(IsDBNull(settingRow("Miscellaneous2")), "", settingRow("Miscellaneous2"))
                        serverPort = If(IsDBNull(settingRow("Miscellaneous4")), "", settingRow("Miscellaneous4"))
                        jobBase = If(IsDBNull(settingRow("Miscellaneous5")), "", settingRow("Miscellaneous5"))
                        proxy = If(IsDBNull(settingRow("Proxy")), "", settingRow("Proxy"))
                        CFUri = If(IsDBNull(settingRow("Address")), "", settingRow("Address"))
                    End If
2:
                    Dim onLine As Boolean = False

                    ' A non-empty Miscellaneous5 selects the cloud API; an empty one selects a
                    ' local server.
                    If Not jobBase = "" Then
                        onLine = True
                    End If

                    If onLine Then
                        Dim clientId As String = serverAddress, sKey As String = serverPort
                        ' Miscellaneous5 must split on "/" into at least two parts, so "k/u" gives
                        ' key "k" and uid "u". Anything shorter leaves both Nothing, and
                        ' connection is refused with "Please check MYOB partner settings".
                        Dim keyParts() As String = If(Not String.IsNullOrWhiteSpace(jobBase), jobBase.Split("/"c), Nothing)
                        Dim key As String = If(keyParts IsNot Nothing AndAlso keyParts.Length > 1, keyParts(0), Nothing)
                        Dim uid As String = If(keyParts IsNot Nothing AndAlso keyParts.Length > 1, keyParts(1), Nothing)
                        Dim json As String = ""
                        If Not clientId = "" AndAlso Not sKey = "" AndAlso Not key = "" AndAlso Not uid = "" Then

                            ' Cloud configuration built from client id, secret and redirect value.
                            ' Every service then authenticates with the tokens loaded just below.
                            _configuration = New ApiConfiguration(clientId, sKey, _cloud_RedirectURL,
                                                                  "https://api.myob.com/accountright", True)
                            _oAuthKeyService = New authKeyService()
                            Dim directory As String = My.Application.Info.DirectoryPath.ToString

                            ' The token file is ct.txt in the application folder, or <Proxy>.txt
                            ' when Proxy is set. Only its first line is read and deserialized as
                            ' OAuthTokens. A missing file or bad JSON throws, and the catch below
                            ' reports the connection as failed.
                            Dim fileName As String = If(proxy = "",
                                             directory & "\ct.txt", directory & "\" & proxy & ".txt")
                            Using reader As StreamReader = My.Computer.FileSystem.OpenTextFileReader(fileName)

                                json = reader.ReadLine()
                            End Using
                            _oAuthKeyService.OAuthResponse = JsonConvert.DeserializeObject(Of OAuthTokens)(json)

                        Else
                            canConnect = False
                            writeToLog(String.Format("Please check MYOB partner settings"))
                        End If
                    Else

                        ' Local mode: the configured address with its port, or the code's default
                        ' port when no port is given. The local machine is used when no address is
                        ' set at all.
                        If Not serverAddress = "" Then
                            If Not serverPort = "" Then
                                _configuration = New ApiConfiguration("http://" & serverAddress & ":" & serverPort & "/accountright")
                            Else
                                _configuration = New ApiConfiguration("http://" & serverAddress & ":8080/accountright")
                            End If
                        Else

                            _configuration = New ApiConfiguration("http://localhost:8080/accountright")

                        End If
                    End If
                End If

3:
                ' The company file is resolved only once. The company name is used as the GetRange
                ' query, and the file is then picked by library path.
                If _companyFile Is Nothing AndAlso Not _configuration Is Nothing Then

                    Dim cfservice = New Services.CompanyFileService(_configuration, Nothing, _oAuthKeyService)
4:
                    If Not cfName = "" AndAlso Not compFileName = "" Then
                        Dim fil As String = String.Format(cfName)

                        worker.ReportProgress(0, "Connecting... " & cfName)
                        Dim ComFiles() As CompanyFile = cfservice.GetRange(fil)

                        ' Picks the first company file whose LibraryPath ends with the configured
                        ' file name, ignoring case. A name "Shop" matches a path ending in
                        ' "\Shop".
                        _companyFile = ComFiles.FirstOrDefault(Function(x) x.LibraryPath.EndsWith(
                                              compFileName, StringComparison.CurrentCultureIgnoreCase))

                        worker.ReportProgress(0, "Connected to " & cfName)
5:
                        If _companyFile IsNot Nothing Then
                            ' When a server address is configured and the returned Uri points at
                            ' the local host name, that name is replaced. Later requests then go
                            ' to the configured server instead of the local machine.
                            If Not serverAddress = "" And InStr(_companyFile.Uri.ToString(), "localhost") > 0 _
                            Then
                                Dim urlP As String = _companyFile.Uri.ToString().Replace("localhost", serverAddress)
                                _companyFile.Uri = New Uri(urlP)
                            End If

                            ' From here on the instance counts as connected. Every SQL helper
                            ' targets the export database instead of the settings database.
                            _credentials = New CompanyFileCredentials(compUserName, compPassword)
                            compSet = True
                            dbName = Path.Combine(IniPath.DataPath, "MYOBExport.mdb")

6:
                        Else
                            canConnect = False
                            writeToLog(String.Format("Company is not found: {0}", cfName))
                            err2Msg2 = String.Format("Company {0} is not found ", cfName)
                        End If
                    Else
                        canConnect = False
                        writeToLog(String.Format("SetCompany() -> Please check Company and File Names"))
                        err2Msg2 = "Please check Company and File Names"
                    End If
                End If
            Catch ex As Exception
                canConnect = False
                ' The leading Erl() value is the last numeric label passed before the exception,
                ' and shows which connection step failed.
                writeToLog(String.Format(Erl() & " SetCompany(ExternalInterfaceId = {0}, Url is {1}) -> {2}",
                                         cfName, "", ex.Message))
                If ex.InnerException IsNot Nothing Then
                    err2Msg2 = ex.InnerException.ToString()
                End If
            End Try


            If canConnect Then
                If Not locErr Then
                    worker.ReportProgress(0, " Done")
                Else
                    worker.ReportProgress(0, " Please check error file")
                End If

            Else
                worker.ReportProgress(0, "  failed" & vbCrLf & err2Msg2)
            End If


        End If
        Try

            ' Every job except the tax-code/account import needs the cached Accounts and Taxcodes
            ' tables. An empty Accounts table shows a message box and throws, so the job is logged
            ' as not processed and False is returned.
            If Not inout = 3 Then

                accountsDT = keepAccessTable("SELECT * from Accounts", dbName)
                taxCodesDT = keepAccessTable("SELECT * from Taxcodes", dbName)
                If accountsDT.Rows.Count = 0 Then
                    MsgBox("Please download accounts", , "Missing information")
                    worker.ReportProgress(0, "Please download accounts")
                    Throw New Exception("Please download accounts")
                End If

            End If
            ' After the card import, the derived Customers or Suppliers table and Address are
            ' rebuilt from Cards.
            If inout = 1 Then
                worker.ReportProgress(0, "Loading customers...")
                loadCustomers(worker)
                createCustSuppTables(1)
                writeToLog("   " & Format(Now(), "dd/MM/yy hh:mm:ss") & " Customers Import finish" + vbCrLf)
            ElseIf inout = 2 Then
                worker.ReportProgress(0, "Loading suppliers...")
                loadSuppliers(worker)
                createCustSuppTables(2)
                writeToLog("   " & Format(Now(), "dd/MM/yy hh:mm:ss") & " Suppliers  Import finish" + vbCrLf)
            ElseIf inout = 3 Then

                writeToLog("   " & Format(Now(), "dd/MM/yy hh:mm:ss") & "     Import")
                worker.ReportProgress(0, "Loading tax codes...")
                ' Tax codes go first, because each stored account refers to a local tax code id
                ' that findTaxId reads from the TaxCodes table.
                loadTaxCodes(worker)
                worker.ReportProgress(0, "Loading accounts...")
                loadAccounts(worker)

            Else
                writeToLog("   " & Format(Now(), "dd/MM/yy hh:mm:ss") & "     Export")

                ' Job and category are resolved from the Address setting before sending, so every
                ' exported document and line can carry them. The three senders then run in turn,
                ' each handling its own rows.
                findjobcat(CFUri)


                sendDebtorsDocs(worker)
                sendCreditorInv(worker)
                sendCreditorReq(worker)
                writeToLog("   " & Format(Now(), "dd/MM/yy hh:mm:ss") & "   Export finish" + vbCrLf)

            End If
            worker.ReportProgress(0, " Done")

        Catch ex As Exception
            ' Any exception escaping a job makes the call return False. The inner exception text,
            ' when present, is kept in err2Msg2.
            canConnect = False
            writeToLog("   " & inout & " not processed")
            If ex.InnerException IsNot Nothing Then
                err2Msg2 = ex.InnerException.ToString()
            End If
        End Try

        Return canConnect

    End Function

End Class
