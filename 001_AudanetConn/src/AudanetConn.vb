Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Xml.Serialization

''' <summary>
''' COM-visible class. Each public entry point saves the company code, quote number or output file
''' in instance fields. The private helpers read those fields instead of taking them as parameters,
''' so a call must set them before the helpers run, and one instance should not serve overlapping
''' calls. Results go back to the COM caller as plain strings: a status, a service message, a file
''' path, or a short marker such as "N", "NA" or "=".
''' </summary>
<ComClass(AudanetConn.ClassId, AudanetConn.InterfaceId, AudanetConn.EventsId)> _
Public Class AudanetConn
    ''' <summary>
    ''' Sent unchanged as versions.generator and versions.version in every service request built
    ''' here.
    ''' </summary>
    Const _generator As String = "GENCODE00108"
    Const _version As String = "DRAREBEX.DRAREBEXAccess.1"

    ''' <summary>
    ''' Upload reads its quote detail rows from this database; claim headers, addresses and the
    ''' Tasks table are in auda.mdb below.
    ''' </summary>
    Private ReadOnly _eqdbLoc As String = Path.Combine(EcommsPath.DataPath, "eq.mdb")
    Private ReadOnly _melnerouserdbLoc As String = Path.Combine(EcommsPath.DataPath, "melnerouser.mdb")
    Private ReadOnly _audadbLoc As String = Path.Combine(EcommsPath.DataPath, "auda.mdb")
    ''' <summary>
    ''' Company code read by the load queries and by the INSERT text builders. DownloadQuote,
    ''' UploadQuote and DownloadTasks set it; DownloadValdeTiaClaim does not, and passes its company
    ''' code directly to processClaim.
    ''' </summary>
    Private AcompCode As String
    ''' <summary>
    ''' Quote number read by the load queries; only DownloadQuote and UploadQuote set it.
    ''' </summary>
    Private AQuoteNo As Integer
    ''' <summary>
    ''' Path of the text file that the get helpers append INSERT statements to. The fill functions
    ''' choose it through valdeTiaDataFile, and it is returned to the caller inside the result
    ''' string.
    ''' </summary>
    Private QFile As String = ""

#Region "COM GUIDs"
    ''' <summary>
    ''' These GUIDs are the COM identity of the class, its interface and its events. Registered COM
    ''' clients bind to them, so changing any of them breaks existing clients until the component is
    ''' registered again.
    ''' </summary>
    Public Const ClassId As String = "98A4D143-36BD-426A-9D94-8846FCB46B23"
    Public Const InterfaceId As String = "4DCA73D7-295B-46CA-9065-D83CB893F746"
    Public Const EventsId As String = "ABF7603B-FF9B-4418-AB8B-DD06E70A8BBF"
#End Region

    ''' <summary>
    ''' Runs once, before the first use of the type, and sets TLS 1.2 in ServicePointManager for the
    ''' whole process, so the service proxy calls below use TLS 1.2.
    ''' </summary>
    Shared Sub New()
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
    End Sub
    'DOWNLOADS A QUOTE
    ' For downloads from a claim managed by a Qouter - request is using claimNumber + displayName
    ' For downloads from a claim managed by a Service Provider its quoteRequestNumber + quoteRequestVersionNumber
    Public Function DownloadQuote(uid As String, pwd As String, requestNumber As String, requestVersionNumber As String, CompCode As String, _
                                  QNo As Integer, LocUid As Integer, deltaFlag As Boolean, ifValdetia As Boolean, calcStage As Integer) As String
        ' A separate instance, so the task refresh below sets its own fields and leaves AcompCode
        ' and AQuoteNo of this instance as they are.
        Dim objAudaProxy As New AudanetConn
        Dim lstext As String = String.Empty
        ' Saved for fillInTable and the get helpers, which build their INSERT text from these
        ' fields.
        AcompCode = CompCode 'save  locally
        AQuoteNo = QNo
        Try
            ' The first request always asks for calculation stage 4 without the delta flag,
            ' whatever the caller passed. The caller's calcStage and deltaFlag only shape the
            ' retry further down and the name of the log file.
            Dim Dresponse = getQuoteData(uid, pwd, requestNumber, requestVersionNumber, CompCode, QNo, LocUid, False, ifValdetia, 4)
            ' getQuoteData swallows every exception and then returns Nothing, so any failure of
            ' the first request, not only a timeout, is reported as "Timeout".
            If Dresponse Is Nothing Then
                lstext = "Timeout"
                GoTo ext
            End If
            Try
                lstext = Dresponse.serviceResponse.Message
                ' Severity 0 with a quote body counts as success. Any other severity, or a missing
                ' body, goes to the Else branch, which returns the service message.
                If Dresponse.serviceResponse.Severity = 0 AndAlso Dresponse.quoteBody IsNot Nothing Then
                    If ifValdetia Then 'ValdeTia done comparison of calc numbers
                        ' If the Tasks table already holds this calculationId for the claim, the
                        ' quote has not changed. "=" is then returned at once, and no file is
                        ' written or logged.
                        If checkValdeTiaCalcId(Dresponse.quoteBody.calculationId, requestNumber, requestVersionNumber) = "=" Then
                            lstext = "="
                            Return lstext
                        End If
                    Else
                        ' Only on the non-ValdeTia path: a positive calcStage re-reads the claim's
                        ' business status, then downloads again at the stage chosen below.
                        If calcStage > 0 Then 'OK  then we want to try to download things anyway
                            'but first we reread the Delta
                            Try
                                ' Because the filter contains "display", DownloadTasks returns the
                                ' business status of the last task listed, or "RFQ Received" when
                                ' that is empty, rather than a file path. On failure it returns
                                ' error text instead of throwing.
                                lstext = objAudaProxy.DownloadTasks(uid, pwd, CompCode, LocUid, "displayName=""" & requestNumber & """", 0)
                            Catch ex As Exception
                                lstext = ex.Message
                                ' Rethrown so that the catch at the end of the inner block turns
                                ' it into the result text, which stops the download.
                                Throw New Exception(lstext)
                            End Try


                            deltaFlag = True
                            ' For an authorised status the requested stage is kept, unless it is
                            ' 4, which throws and returns "<status> already. Quote data is not
                            ' available". Any other status forces stage 4. Example: calcStage 2
                            ' with "Authorised" retries at stage 2, while calcStage 2 with "RFQ
                            ' Received" retries at stage 4.
                            If lstext = "Supp Authorised" Or lstext = "Modified Supplementary Authorised" Or lstext = "Authorised" Then
                                If calcStage = 4 Then
                                    Throw New Exception(lstext & " already. Quote data is not available")
                                End If
                            Else
                                calcStage = 4
                            End If
                            ' A "Completed" claim only shows a message box. The retry is skipped
                            ' and the first response is used.
                            If lstext = "Completed" Then
                                MsgBox("This claim has status ""Completed""")
                            Else
                                'Retry it getting the higher Date here we want to use the "calculation: supp" option
                                Try
                                    ' Retries with the delta flag set. deltaFlag is now True, so
                                    ' logAudaIn names the log file with the _ID suffix.
                                    Dresponse = getQuoteData(uid, pwd, requestNumber, requestVersionNumber, CompCode, QNo, LocUid, True, ifValdetia, calcStage)
                                Catch ex As Exception
                                    lstext = ex.Message 'AUCC timeout
                                End Try

                            End If
                        End If
                    End If

                    ' Must run before QFile is read below, because fillInTable chooses and resets
                    ' that file. The return value is the number of statements written.
                    Dim qline = fillInTable(Dresponse, QNo)
                    ' Archives the quote body as XML under AudanetData\<QNo>. Logging errors are
                    ' swallowed inside logAudaIn.
                    logAudaIn(Dresponse.quoteBody, QNo, deltaFlag)
                    ' Zero lines means the data file was never created, so "N" is returned instead
                    ' of a path.
                    If qline = 0 Then
                        lstext = "N"
                    Else
                        If ifValdetia Then
                            ' Stores the calculationId so that the next ValdeTia download of the
                            ' same claim returns "=" at the comparison above.
                            logValdeTiaCalcId(Dresponse.quoteBody.calculationId, requestNumber, requestVersionNumber)
                        End If
                        ' Result of a successful download: the count and the file path joined by a
                        ' double underscore. For example, 12 statements give "12__<data
                        ' path>\ValdeTia\quote_<QNo>.txt".
                        lstext = qline.ToString & "__" & QFile
                    End If
                Else
                    If ifValdetia Then
                        ' For ValdeTia requests this exact service message becomes "NA"; every
                        ' other message is returned as it came.
                        If Dresponse.serviceResponse.Message = "Requested calculation Is Not available on this task" Then
                            lstext = "NA"
                        Else
                            lstext = String.Format("{0}", lstext)
                        End If
                    Else
                        lstext = String.Format("{0}", lstext)
                    End If
                End If
            Catch ex As Exception
                lstext = ex.Message
            End Try
        Catch
        End Try
' Target of the GoTo taken when the first response is Nothing.
ext:
        Return lstext
    End Function

    ' UPLOADS A QUOTE,QUOTE IS IN QUOTE DETAILS TABLE APLUS A PENDING IN TASKS TABLE
    Public Function UploadQuote(uid As String, pwd As String, requestNumber As String, requestVersionNumber As String, CompCode As String, _
                                     QNo As Integer, LocUid As Integer, supFlag As Boolean, ifValdetia As Boolean) As String
        Dim lstext As String = String.Empty
        ' The load functions read these fields, so they must be set before any table is loaded.
        AcompCode = CompCode 'save locally
        AQuoteNo = QNo
        Try
            Dim tabLabours = loadLabours()
            Dim tabPaints = loadPaints()
            ' Parts are split by Audatype. 'A' rows go to audaNetParts; all other rows, including
            ' nulls, go to nonAudaNetParts.
            Dim tabPartsYa = loadPartsA()
            Dim tabPartsYn = loadPartsN()
            ' With supFlag only SBMS rows are selected; otherwise SBDB rows count as well. Only
            ' the row count is used, to set unlockQuote.
            Dim tabSubletsY = loadSublets(supFlag)
            ' Nothing is sent when both part tables are empty, and the result is then an empty
            ' string.
            If tabPartsYa.Rows.Count <> 0 Or tabPartsYn.Rows.Count <> 0 Then
                Dim responseStatus As Integer
                Dim req As New Audatex.submitPartsRequest With
                                    {
                                    .credential = New Audatex.Credential With {.userId = uid, .password = pwd},
                                    .versions = New Audatex.Versions With {.generator = _generator, .version = _version},
                                    .audaNetParts = sendParts(tabPartsYa),
                                    .nonAudaNetParts = sendParts(tabPartsYn)
                                    }


                ' Items and ItemsElementName are parallel arrays. ItemsElementName(i) tells the
                ' serializer which element Items(i) is, so both lists must be filled in the same
                ' order.
                Dim ReqId As New List(Of Audatex.ItemsChoiceType2)
                If ifValdetia Then
                    Dim coll = New List(Of Object) From {requestNumber, requestVersionNumber}
                    ReqId.Add(Audatex.ItemsChoiceType2.claimNumber)
                    ReqId.Add(Audatex.ItemsChoiceType2.displayName)
                    req.Items = coll.ToArray
                    req.ItemsElementName = ReqId.ToArray
                Else
                    ' The version number is sent as a Short. CShort throws on non-numeric text or
                    ' on values outside -32768 to 32767, and the catch below returns that message.
                    Dim coll = New List(Of Object) From {requestNumber, CShort(requestVersionNumber)}
                    ReqId.Add(Audatex.ItemsChoiceType2.quoteRequestNumber)
                    ReqId.Add(Audatex.ItemsChoiceType2.quoteRequestVersionNumber)
                    req.Items = coll.ToArray
                    req.ItemsElementName = ReqId.ToArray
                End If

                ' The request asks for the quote to be unlocked only when no sublet rows of the
                ' selected types exist.
                req.unlockQuote = tabSubletsY.Rows().Count = 0

                Try
                    ' logAudaOut already catches its own errors; this Try also keeps a logging
                    ' failure from stopping the upload.
                    logAudaOut(req, QNo)
                Catch
                End Try
                Dim response As Audatex.submitPartsResponse
                ' Using disposes the proxy once the single call has returned.
                Using svc As New Audatex.BMSService
                    response = svc.submitParts(req)
                End Using
                lstext = response.serviceResponse.Message
                If response.serviceResponse.Severity = 0 Then
                    ' Writes the parts the service echoed back to Parts_<QNo>.txt. The result is
                    ' that file's path, or "N" when the response held neither part array.
                    Dim lin = fillOutPaTable(response, QNo)
                    If lin = 0 Then
                        lstext = "N"
                    Else
                        lstext = QFile
                    End If
                    logAudaOutIn(response, QNo)
                Else
                    ' Example shape: "Code:  <code>, Error: <message>, Severity: <n>".
                    lstext = String.Format("Code:  {0}, Error: {1}, Severity: {2}",
                                    response.serviceResponse.Code, lstext, response.serviceResponse.Severity)
                End If
                responseStatus = response.serviceResponse.Severity
            End If
        Catch ex As Exception
            lstext = ex.Message
        End Try

        Return lstext
    End Function

    'Downloads airs CLaim
    Public Function DownloadValdeTiaClaim(uid As String, pwd As String, CompCode As String, QuoteNo As Integer, claimId As String, dispId As String) As String
        ' Stays Nothing until an error message or "Done" is assigned; Nothing means no vehicle
        ' error was recorded.
        Dim extext As String
        Dim claimReq As New Audatex.getClaimInfoRequest With
                            {
                            .credential = New Audatex.Credential With {.userId = uid, .password = pwd},
                            .versions = New Audatex.Versions With {.generator = _generator, .version = _version}
                            }
        ' The claim and vehicle requests identify the claim the same way: claimNumber, then
        ' displayName.
        Dim ReqId As New List(Of Audatex.ItemsChoiceType2)
        Dim coll = New List(Of Object) From {claimId, dispId}
        ReqId.Add(Audatex.ItemsChoiceType2.claimNumber)
        ReqId.Add(Audatex.ItemsChoiceType2.displayName)
        claimReq.Items = coll.ToArray
        claimReq.ItemsElementName = ReqId.ToArray
        Try
            Dim claimResponse As Audatex.getClaimInfoResponse
            Using oServ As New Audatex.BMSService
                claimResponse = oServ.getClaimInfo(claimReq)
                ' Vehicle data is requested only after the claim call succeeds. ToArray gives the
                ' vehicle request its own copies of the same identifier pairs.
                If claimResponse.serviceResponse.Severity = 0 Then
                    Dim vehreq As New Audatex.getVehicleInfoRequest With
                            {.credential = New Audatex.Credential With {.userId = uid, .password = pwd},
                            .versions = New Audatex.Versions With {.generator = _generator, .version = _version}
                            }
                    vehreq.Items = coll.ToArray
                    vehreq.ItemsElementName = ReqId.ToArray
                    Dim vehresponse As Audatex.getVehicleInfoResponse
                    Using oVehic As New Audatex.BMSService
                        vehresponse = oVehic.getVehicleInfo(vehreq)
                        If vehresponse.serviceResponse.Severity = 0 Then
                            ' processClaim writes the header and address rows into auda.mdb before
                            ' processVeh archives the vehicle XML. A database error here jumps to
                            ' the catch and returns its message.
                            processClaim(claimResponse.claim, vehresponse.vehicle, claimId, dispId, CompCode, QuoteNo)
                            processVeh(vehresponse.vehicle, QuoteNo)
                        Else
                            extext = vehresponse.serviceResponse.Message
                        End If
                    End Using

                End If
            End Using
            ' The result is the claim message when no claim came back, the vehicle message when
            ' the vehicle call failed, and "Done" otherwise. A claim returned with a nonzero
            ' severity therefore also ends as "Done".
            If claimResponse.claim Is Nothing Then
                extext = claimResponse.serviceResponse.Message
            ElseIf extext Is Nothing Then
                extext = "Done"
            End If

        Catch ex As Exception
            extext = ex.Message
        End Try
        Return extext
    End Function

    'Downloads a list of tasks for the client  - filter makes this a bit unnecessary
    Public Function DownloadTasks(uid As String, pwd As String, CompCode As String, LocUid As Integer, filter As String, interfaceType As Integer) As String
        Dim lstext As String = String.Empty
        ' Only the company code is saved; AQuoteNo keeps whatever value it had.
        AcompCode = CompCode
        Try
            ' The filter text is passed through unchanged, and only open tasks are requested.
            Dim taskl As New Audatex.getTaskListRequest With
                                {
                                .credential = New Audatex.Credential With {.userId = uid, .password = pwd},
                                .versions = New Audatex.Versions With {.generator = _generator, .version = _version},
                                .filter = filter,
                                .view = Audatex.View.open
                                }
            Dim filel As New Audatex.getFileListRequest With
                                {
                                .credential = New Audatex.Credential With {.userId = uid, .password = pwd},
                                .versions = New Audatex.Versions With {.generator = _generator, .version = _version}
                                }

            Dim tasklresponse As Audatex.getTaskListResponse
            Dim filelResponse As Audatex.getFileListResponse

            ' Both lists are fetched on one proxy instance, which Using disposes afterwards.
            Using oServ As New Audatex.BMSService
                tasklresponse = oServ.getTaskList(taskl)
                filelResponse = oServ.getFileList(filel)
            End Using

            lstext = tasklresponse.serviceResponse.Message
            If tasklresponse.serviceResponse.Severity = 0 Then
                ' saveTasks returns either the last task's business status or the path of the task
                ' data file, depending on the filter text.
                lstext = saveTasks(tasklresponse, filter, LocUid)
            Else
                ' Example shape: "Error: <message>, Severity: 2".
                lstext = String.Format("Error: {0}, Severity: {1}", lstext, tasklresponse.serviceResponse.Severity)
            End If
        Catch ex As Exception
            lstext = ex.Message
        End Try
        Return lstext
    End Function
    'RUTINE TO CONFIRM REFERENCES
    Public Function ImHere()
        ' Returns "A" through an implicit Object return type, so a COM caller can check that the
        ' component loads and answers.
        Return "A"
    End Function

    'USED TO READ AN ACCESS TABLE VIA SQL
    'This is just for reading das geht nicht for writing du
    Private Function getAccessTable(selectText As String, dbName As String, ParamArray values() As Object) As DataTable
        ' Returns a disconnected table: the adapter fills it while the connection is open, and
        ' Using closes the connection before the table is returned.
        Dim dt As New DataTable()
        Using conn As OleDbConnection = getOpenConnection(dbName)
            Dim Oleselect As New OleDbCommand(selectText, conn)
            ' Values bind by position, so they must be passed in the same order as the ? marks in
            ' selectText.
            addParams(Oleselect, values)
            Dim OleDa As New OleDbDataAdapter(Oleselect)
            OleDa.Fill(dt)
        End Using
        Return dt
    End Function
    'USED TO EXECUTE AN ACTION SQL ON AN ACCESS DB
    Private Sub executeSql(actionText As String, dbName As String, ParamArray values() As Object)
        ' Opens a new connection for each statement, so consecutive calls run on separate
        ' connections with no shared transaction.
        Using conn As OleDbConnection = getOpenConnection(dbName)
            Dim Oleselect As New OleDbCommand(actionText, conn)
            addParams(Oleselect, values)
            ' The affected-row count is discarded, so an UPDATE that matches no rows completes
            ' without any signal.
            Oleselect.ExecuteNonQuery()
        End Using
    End Sub
    'ADDS POSITIONAL PARAMETERS IN ORDER OF THE ? MARKS
    Private Sub addParams(cmd As OleDbCommand, values() As Object)
        ' OLE DB ignores parameter names, so every parameter is named "?" and only the order
        ' counts.
        For Each v In values
            ' Nothing becomes an empty string, not DBNull, so missing values are stored as "".
            Dim p = cmd.Parameters.AddWithValue("?", If(v Is Nothing, CObj(""), v))
            ' Date values are typed as OleDbType.Date, so Jet receives a date parameter rather
            ' than the type AddWithValue would infer.
            If TypeOf v Is Date Then p.OleDbType = OleDbType.Date
        Next
    End Sub

    'FILLS A DATA TABLE WITH ALL PARTS FROM AUDANET SOURCE
    Private Function loadPartsA() As DataTable
        Dim selectText = "select  Audaline, QuoteNo, ItemType, Sum(DollarsQuoted) as DollarsQuoted, Description " &
            ",Last(PartNumber) as PartNumber, Last(Rate) as Rate " &
                " from QuoteDetails where Compcode=? and QuoteNo=?  and Partline = true  and ItemType<>'LAMS' and Left(ItemType,2)<>'SB' and Audatype = 'A' GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, QuoteDetails.ItemType, QuoteDetails.Audatype, QuoteDetails.Description"
        Dim dtY = getAccessTable(selectText, _eqdbLoc, AcompCode, AQuoteNo)
        Return dtY
    End Function
    'FILLS A DATA TABLE WITH ALL NON AUDANET PARTS
    Private Function loadPartsN() As DataTable
        ' Same grouping as loadPartsA, but with the opposite Audatype test, so every part row
        ' lands in exactly one of the two tables. The "is null" test is needed because Audatype <>
        ' 'A' is not true for null values.
        Dim selectText = "select  Audaline, QuoteNo, ItemType, Sum(DollarsQuoted) as DollarsQuoted, Description " &
                    ",Last(PartNumber) as PartNumber, Last(Rate) as Rate" &
                    " from QuoteDetails where Compcode=? and QuoteNo=?  and Partline = true  and ItemType<>'LAMS' and Left(ItemType,2)<>'SB' and (Audatype <> 'A' or Audatype is null) GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, QuoteDetails.ItemType, QuoteDetails.Audatype, QuoteDetails.Description"
        Dim dtN = getAccessTable(selectText, _eqdbLoc, AcompCode, AQuoteNo)
        Return dtN
    End Function
    'FILLS A DATA TABLE WITH ALL SUBLETS
    Private Function loadSublets(supFlag As Boolean) As DataTable
        Dim s = String.Empty
        ' s is one of two fixed strings joined into the SQL; only the company code and the quote
        ' number are parameters. SBMS rows map to INT in outSublFlag, and SBDB rows map to EXT.
        If supFlag Then 'here we are looking to split any inadvertant accidental subletDB
            s = "ItemType = 'SBMS'"
        Else
            s = "(ItemType = 'SBMS' or ItemType = 'SBDB')"
        End If
        Dim selectText = "select * from QuoteDetails where Compcode=? and QuoteNo=?  and Partline = true and " & s
        Dim dtY = getAccessTable(selectText, _eqdbLoc, AcompCode, AQuoteNo)
        Return dtY
    End Function
    'FILLS A DATA TABLE WITH ALL LABOURS
    Private Function loadLabours() As DataTable
        ' AND binds tighter than OR, so a row qualifies when it is a pure labour type or is LAMS.
        ' In both cases it must also be undeleted and not an SB type. The inner join drops rows
        ' whose ItemType has no entry in ItemTypes.
        Dim selectText = "select Audaline, QuoteNo, QuoteDetails.ItemType, Sum(DollarsQuoted) as DollarsQuoted, QuoteDetails.Description, Last(QuoteDetails.Rate) as Rate, " &
             " ItemTypes.Description as ItDesc, SummaryItemType " &
            "FROM QuoteDetails INNER JOIN ItemTypes ON QuoteDetails.ItemType = ItemTypes.ItemType " &
            "where Compcode=? and QuoteNo=? and (labouritem = true and paintitem = false and partitem = false  or QuoteDetails.ItemType='LAMS') and deleted = false and left(QuoteDetails.ItemType,2)<>'SB' " &
            " GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, QuoteDetails.ItemType, QuoteDetails.Audatype, QuoteDetails.Description, ItemTypes.Description,SummaryItemType"
        Dim dtL = getAccessTable(selectText, _eqdbLoc, AcompCode, AQuoteNo)
        Return dtL
    End Function

    'FILLS A DATA TABLE WITH ALL PAINTS
    Private Function loadPaints() As DataTable
        ' Paint lines are item types flagged as both labour and paint but not part. Grouping and
        ' join are the same as in loadLabours.
        Dim selectText As String = "select Audaline, QuoteNo, QuoteDetails.ItemType, Sum(DollarsQuoted) as DollarsQuoted, QuoteDetails.Description, Last(QuoteDetails.Rate) as Rate, " &
             " ItemTypes.Description as ItDesc, SummaryItemType " &
            "FROM QuoteDetails INNER JOIN ItemTypes ON QuoteDetails.ItemType = ItemTypes.ItemType " &
            "where Compcode=? and QuoteNo=? and labouritem = true and paintitem = true and partitem = false and deleted = false and left(QuoteDetails.ItemType,2)<>'SB' " &
            " GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, QuoteDetails.ItemType, QuoteDetails.Audatype, QuoteDetails.Description, ItemTypes.Description,SummaryItemType"
        Dim dtP = getAccessTable(selectText, _eqdbLoc, AcompCode, AQuoteNo)
        Return dtP
    End Function

    'THIS FILLS THE DATABASE WITH ALL ITEMS UNDER FIRST COMMENT LINE bRING QUOTE IN LINE WITH ASSESSMENT
    Private Function fillInTable(response As Audatex.downloadQuoteResponse, Qno As Integer) As Integer
        ' valdeTiaDataFile deletes any earlier file, so each download writes a fresh
        ' quote_<Qno>.txt.
        QFile = valdeTiaDataFile("quote", Qno)
        ' count is the zero-based position across all sections, and each helper writes SeqNo as
        ' count + 1. Example: 3 labours and 2 paints give SeqNo 1 to 3, then 4 to 5, and the first
        ' part gets 6.
        Dim count As Integer = 0
        'All labours are in one block
        'labours
        If response.quoteBody.labours IsNot Nothing Then
            For Each lbr In response.quoteBody.labours
                getLbr(lbr, Qno, count)
                count += 1
            Next
        End If
        'paints
        If response.quoteBody.paints IsNot Nothing Then
            For Each pnt In response.quoteBody.paints
                getPaint(pnt, Qno, count)
                count += 1
            Next
        End If
        'audaNet parts
        If response.quoteBody.audaNetParts IsNot Nothing Then
            For Each Apart In response.quoteBody.audaNetParts
                ' Flag 0 marks AudaNet parts as AudaType 'A'; flag 1 below marks non-AudaNet parts
                ' as 'N'.
                getPart(Apart, 0, Qno, count)
                count += 1
            Next
        End If
        'Non audaNet parts  at this stage only in proper return not in parts update
        If response.quoteBody.nonAudaNetParts IsNot Nothing Then
            For Each Nonapart In response.quoteBody.nonAudaNetParts
                getPart(Nonapart, 1, Qno, count)
                count += 1
            Next
        End If
        'sublets
        If response.quoteBody.sublets IsNot Nothing Then
            For Each subl In response.quoteBody.sublets
                getSubl(subl, Qno, count)
                count += 1
            Next
        End If
        'Discount
        If response.quoteBody.discount <> 0 Then
            getDisc(response.quoteBody.discount, Qno, count)
            count += 1
        End If
        ' Total number of lines written; zero means QFile does not exist on disk.
        Return count
    End Function
    'FILLS TABLE WITH PARTS REPLY to retain buisness status as pending (do not use InsuranceParts as it renews status to const open
    Private Function fillOutPaTable(response As Audatex.submitPartsResponse, LocUid As Long) As Byte
        ' UploadQuote passes its quote number as LocUid. It is used both in the file name and as
        ' QuoteNo in each statement.
        QFile = valdeTiaDataFile("Parts", LocUid)
        Dim top As Byte = 0
        If response.nonAudaNetParts IsNot Nothing Then
            For Each part In response.nonAudaNetParts
                ' Each non-AudaNet line gets SeqNo 2 and each AudaNet line gets SeqNo 3, because
                ' the helper adds 1; lines in the same group therefore share a SeqNo. Non-AudaNet
                ' lines are written first.
                getPart(part, 1, LocUid, 1)
            Next
            ' 1 means the response carried at least one part array, even an empty one; it is not a
            ' line count.
            top = 1
        End If
        If response.audaNetParts IsNot Nothing Then
            For Each part In response.audaNetParts
                getPart(part, 0, LocUid, 2)
            Next
            top = 1
        End If
        Return top
    End Function

    'FILLS TABLE WITH sublet REPLY to retain buisness status as pending (do not use InsuranceParts as it renews status to const open
    Private Function fillOutSubTable(response As Audatex.submitSubletsResponse, LocUid As Long) As Byte
        Dim top As Byte
        ' The quote number in the statements is LocUid minus 10000000, while the file name keeps
        ' LocUid. For example, 10001234 writes QuoteNo 1234 into Subl_10001234.txt.
        Dim oid As Long = LocUid - 10000000
        top = 0
        QFile = valdeTiaDataFile("Subl", LocUid)
        If response.sublets IsNot Nothing Then
            For Each subl In response.sublets
                ' Every sublet line here gets SeqNo 2.
                getSubl(subl, oid, 1)
            Next
            top = 1
        End If

        Return top
    End Function

    'FUNCTION TAKEN FROM EXCHANGE.VB
    Private Function getOpenConnection(dbloc) As OleDbConnection
        ' Returns an open connection that the caller owns and must dispose; both callers wrap it
        ' in Using.
        Dim conn As New OleDbConnection()
        'DATA ACCESS VERSION AS FROM MS WEBSITE
        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; " &
            "Data Source=""" & dbloc & """;"

        getOpenConnection = conn
        ' Open throws if the database cannot be opened. getAccessTable and executeSql let that
        ' exception reach their callers.
        getOpenConnection.Open()
    End Function


    'FUNCTIONS TO FILL OUT LINES OF QUOTE/PARTS TABLE FROM TRHE DATA IN XML SO THAT THINGS LOOK THE SAME
    Private Sub getLbr(lbr As Audatex.Labour, Qid As Integer, SeqNo As Integer)
        ' OTH and unknown labour types map to LAMS, which loadLabours selects whatever its
        ' ItemTypes flags are.
        Dim labtype = inLbtType(lbr.labourType)
        Dim ld As String = ""
        ' Trimmed in place on the response object before the length test, so descriptions are
        ' stored without surrounding spaces.
        lbr.labourDescription = lbr.labourDescription.Trim
        ' Descriptions over 80 characters keep the first 80 in Description and the full text in
        ' LongDescription; shorter ones leave LongDescription empty.
        If Len(lbr.labourDescription) > 80 Then
            ld = ReplaceQ(lbr.labourDescription)
        End If

        ' The statement is built as text, not executed. Strings become single-quoted literals,
        ' with apostrophes turned into backticks by ReplaceQ. Numbers are inserted as text. Fixed
        ' values give PartLine 0, GSTpct 10, PrintOn 0 and TaxAmount 0.
        Dim Labstat As String = "Insert Into QuoteDetails  (CompCode,QuoteNo,SeqNo,AudaLine,AudaType,HoursQuoted,DollarsQuoted,PricePUnit,ItemType,Description,LongDescription,PartLine,PartNumber,GSTpct,PrintOn,TaxAmount) values ('" & AcompCode & "'," & Qid & "," & SeqNo + 1 & "," & lbr.quoteLineNumber & ",'A'," & lbr.labourHours & "," & lbr.labourAmount & "," & lbr.labourRate & ",'" & labtype & "','" & ReplaceQ(Left(lbr.labourDescription, 80)) & "','" & ld & "' ,0,'',10,0,0)"

        ' One statement per line, ended by CRLF, appended to the file chosen by the fill function.
        File.AppendAllText(QFile, Labstat & vbCrLf)

    End Sub
    Private Sub getPaint(paint As Audatex.Paint, Qid As Integer, SeqNo As Integer)
        ' PAINM maps to PTM and everything else to S1. Unlike getLbr, the description is not
        ' trimmed, and PartLine and PartNumber are left out of the column list.
        Dim Paintyp = inPaintType(paint.paintWorkType)
        Dim ld As String = ""
        If Len(paint.paintDescription) > 80 Then
            ld = ReplaceQ(paint.paintDescription)
        End If

        Dim paintstate = "Insert Into QuoteDetails  (CompCode,QuoteNo,SeqNo,AudaLine,AudaType,HoursQuoted,DollarsQuoted,PricePUnit,ItemType,Description,LongDescription,GSTpct,PrintOn,TaxAmount) values ('" & AcompCode & "'," & Qid & "," & SeqNo + 1 & "," & paint.quoteLineNumber & ",'A'," & paint.paintHours & "," & paint.paintAmount & "," & paint.paintRate & ",'" & Paintyp & "','" & ReplaceQ(Left(paint.paintDescription, 80)) & "','" & ld & "',10,0,0)"

        File.AppendAllText(QFile, paintstate & vbCrLf)
    End Sub
    Private Sub getPart(part As Audatex.Part, flag As Byte, InOut As Integer, SeqNo As Integer)
        Dim Ptype = inPartType(part.partType)
        Dim ld As String = ""
        ' Same 80-character split between Description and LongDescription as for labours.
        If Len(part.partDescription) > 80 Then
            ld = ReplaceQ(part.partDescription)
        End If
        Dim src As String
        If flag = 0 Then
            src = "'A'"
        Else
            src = "'N'"
        End If

        ' HoursQuoted is fixed at 1, Rate takes the markup percentage, PricePUnit repeats
        ' partAmount, and PartLine is -1, which is True in Access. The part number has apostrophes
        ' doubled for SQL, while descriptions get backticks instead.
        Dim Partstat = "Insert Into QuoteDetails  (CompCode,QuoteNo,SeqNo,AudaLine,AudaType,HoursQuoted,DollarsQuoted,Rate,ItemType,Description,LongDescription,PartLine,GSTpct,PrintOn,PartNumber,PricePUnit,TaxAmount) values ('" & AcompCode & "'," & InOut & "," & SeqNo + 1 & "," & part.quoteLineNumber & "," & src & ",1," & part.partAmount & "," & part.partMarkUpPercentage & ",'" & Ptype & "','" & ReplaceQ(Left(part.partDescription, 80)) & "','" & ld & "'," & "-1,10,0,'" & Replace(part.partNumber, "'", "''") & "'," & part.partAmount & ",0)"

        File.AppendAllText(QFile, Partstat & vbCrLf)
    End Sub
    Private Sub getSubl(subl As Audatex.Sublet, inOut As Integer, SeqNo As Integer)
        ' Management flag EXT becomes item type SBDB; anything else becomes SBMS.
        Dim subtyp = inSublFlag(subl.subletManagementFlag)
        ' ItemNo keeps the sublet type name, cut to 15 characters. For example, "Mechanical
        ' Report" (17 characters) is stored as "Mechanical Repo", which sendSublets later maps to
        ' OTH.
        Dim sbd = inSublType(subl.subletType)
        If Len(sbd) > 15 Then
            sbd = Left(sbd, 15)
        End If
        Dim ld As String = ""
        If Len(subl.subletDescription) > 80 Then
            ld = ReplaceQ(subl.subletDescription)
        End If

        ' ItemNo carries the type name, Rate is 0, HoursQuoted is 1, and PricePUnit repeats the
        ' sublet amount.
        Dim Sublstat = "Insert Into QuoteDetails  (CompCode,QuoteNo,SeqNo,AudaLine,AudaType,ItemNo,HoursQuoted,DollarsQuoted,Rate,ItemType,Description,LongDescription,PartLine,GSTpct,PrintOn,PartNumber,PricePUnit,TaxAmount) values ('" & AcompCode & "'," & inOut & "," & SeqNo + 1 & "," & subl.quoteLineNumber & ",'A','" & sbd & "',1," & subl.subletAmount & ", 0 ,'" & subtyp & "','" & ReplaceQ(Left(subl.subletDescription, 80)) & "','" & ld & "'," & "-1,10,0,''," & subl.subletAmount & ",0)"

        File.AppendAllText(QFile, Sublstat & vbCrLf)
    End Sub
    Private Sub getDisc(disc As Double, Qid As Integer, SeqNo As Integer)
        ' The discount line uses the fixed AudaLine 100000 and item type DS, with HoursQuoted 1.
        ' The discount, with the sign it was received with, goes into both DollarsQuoted and
        ' PricePUnit.
        Dim Discstat = "Insert Into QuoteDetails  (CompCode,QuoteNo, SeqNo,AudaLine,HoursQuoted,DollarsQuoted,PricePUnit,ItemType,Description,GSTpct,Printon,TaxAmount) values ('" & AcompCode & "'," & Qid & "," & SeqNo + 1 & "," & 100000 & "," & 1 & "," & disc & "," & disc & ",'DS','DISCOUNT'" & ",10, 0,0)"
        File.AppendAllText(QFile, Discstat & vbCrLf)
    End Sub

    'FUNCITONS TO FILL OUT SEND PART and SUBLETS FOR VALDETIA  SUBMITPARTS
    Private Function sendParts(table As DataTable) As Audatex.Part()
        Dim plist As New List(Of Audatex.Part)
        Dim lineno As Integer
        For Each row As DataRow In table.Rows
            Dim partX As New Audatex.Part
            With partX
                ' A null or zero Audaline means the line has no service line number.
                ' quoteLineNumberSpecified is then False, which makes the XML serializer leave
                ' that element out.
                If row.IsNull("Audaline") OrElse row("Audaline") = 0 Then
                    lineno = 0
                Else
                    .quoteLineNumber = row("Audaline")
                    lineno = row("Audaline")
                End If
                .quoteLineNumberSpecified = lineno > 0
                ' Unknown item types are sent as NEW; see outPartType.
                .partType = outPartType(row("ItemType"))
                .partTypeSpecified = True
                .partAmount = row("DollarsQuoted")
                .partAmountSpecified = True
                ' ReplaceQback turns the backticks stored on download back into apostrophes.
                .partDescription = ReplaceQback(row("Description"))
                If row.IsNull("PartNumber") Then
                    .partNumber = ""
                Else
                    .partNumber = row("PartNumber")
                End If
                .partQuantity = 1
                .partQuantitySpecified = True
                .partUnitPrice = row("DollarsQuoted")
                .partUnitPriceSpecified = True
                ' The unit price includes the markup: DollarsQuoted plus DollarsQuoted × Rate /
                ' 100, rounded to cents with halves away from zero. Example: 10.05 at 12.5% gives
                ' 1.25625, rounded to 1.26, so the price is 11.31. A null or zero Rate leaves the
                ' price at DollarsQuoted.
                If Not row.IsNull("Rate") AndAlso row("Rate") <> 0 Then
                    .partUnitPrice = row("DollarsQuoted") + Math.Round((row("DollarsQuoted") * row("Rate") / 100), 2, MidpointRounding.AwayFromZero)
                Else
                    .partMarkUpAmountSpecified = False
                End If
                ' Both markup fields are always marked unspecified, so the markup travels only
                ' inside the unit price.
                .partMarkUpPercentageSpecified = False
                .partMarkUpAmountSpecified = False

            End With
            plist.Add(partX)
        Next
        Return plist.ToArray
    End Function
    Private Function sendSublets(table As DataTable) As Audatex.Sublet()
        Dim plist As New List(Of Audatex.Sublet)
        Dim lineno As Integer
        For Each row As DataRow In table.Rows
            Dim subletX = New Audatex.Sublet

            With subletX
                'strange - audanet insists on all these
                If row.IsNull("Audaline") OrElse row("Audaline") = 0 Then
                    lineno = 0
                Else
                    .quoteLineNumber = row("Audaline")
                    lineno = row("Audaline")
                End If
                .quoteLineNumberSpecified = lineno > 0
                .subletAmount = row("DollarsQuoted")
                .subletAmountSpecified = True
                .subletDescription = row("Description")
                ' A null ItemNo is sent as OTH.
                If row.IsNull("ItemNo") Then
                    .subletType = outSublType("")
                Else
                    .subletType = outSublType(row("ItemNo")) 'we stored sublet type on itemNo as ItemTypes only allows 5 characters
                End If
                .subletTypeSpecified = True
                ' SBDB becomes EXT and every other item type becomes INT.
                .subletManagementFlag = outSublFlag(row("ItemType"))
                .subletManagementFlagSpecified = True
                ' Every sublet is sent with this fixed repairer text.
                .subletRepairer = "Rep Name"
            End With
            plist.Add(subletX)

        Next
        Return plist.ToArray
    End Function
    'VALUES TO BE RETURNED TO AudaNet (TYPES TO LOCAL)
    Private Function outSublFlag(it As String) As Audatex.SubletManagement
        Dim r As Audatex.SubletManagement
        ' Only SBDB maps to EXT. inSublFlag below does the reverse, so SBMS and SBDB survive a
        ' round trip.
        If it = "SBDB" Then
            r = Audatex.SubletManagement.EXT
        Else
            r = Audatex.SubletManagement.INT
        End If
        Return r
    End Function
    Private Function inSublFlag(it As Audatex.SubletManagement) As String
        Dim r As String
        If it = Audatex.SubletManagement.EXT Then
            r = "SBDB"
        Else
            r = "SBMS"
        End If
        Return r
    End Function
    Private Function outSublType(SBItem) As Audatex.SubletType
        Dim r As Audatex.SubletType
        ' Exact string matches, tested in order. Empty and unmatched names fall to OTH, and
        ' several names share one code; for example, "Computer" and "Computer / SCAN" both give
        ' CPTR. The parameter is untyped, so the comparisons are late-bound.
        If SBItem = "" Then
            r = Audatex.SubletType.OTH
        ElseIf SBItem = "Alarm" Then
            r = Audatex.SubletType.ALRM
        ElseIf SBItem = "Bull Bar" Then
            r = Audatex.SubletType.BLBR
        ElseIf SBItem = "Bumper Bar" Then
            r = Audatex.SubletType.BUMP
        ElseIf SBItem = "Computer" Then
            r = Audatex.SubletType.CPTR
        ElseIf SBItem = "Decals" Then
            r = Audatex.SubletType.DCLS
        ElseIf SBItem = "Differential" Then
            r = Audatex.SubletType.DIFF
        ElseIf SBItem = "Electrics" Then
            r = Audatex.SubletType.ELTR
        ElseIf SBItem = "Engine" Then
            r = Audatex.SubletType.ENGN
        ElseIf SBItem = "Exhaust" Then
            r = Audatex.SubletType.EXHS
        ElseIf SBItem = "Fuel Tank" Then
            r = Audatex.SubletType.FLTK
        ElseIf SBItem = "Head Lamp" Then
            r = Audatex.SubletType.HLMP
        ElseIf SBItem = "LPG" Then
            r = Audatex.SubletType.LPG
        ElseIf SBItem = "Mechanical" Then
            r = Audatex.SubletType.MECH
        ElseIf SBItem = "Car Phone" Then
            r = Audatex.SubletType.PHNE
        ElseIf SBItem = "Paint Protect" Then
            r = Audatex.SubletType.PNTP
        ElseIf SBItem = "Radiator" Then
            r = Audatex.SubletType.RADI
        ElseIf SBItem = "Receiver Dryer" Then
            r = Audatex.SubletType.RCDR
        ElseIf SBItem = "Rust Proofing" Then
            r = Audatex.SubletType.RSTP
        ElseIf SBItem = "Soft Top" Then
            r = Audatex.SubletType.SFTP
        ElseIf SBItem = "Sign Writing" Then
            r = Audatex.SubletType.SGNW
        ElseIf SBItem = "Sound System" Then
            r = Audatex.SubletType.SSYS
        ElseIf SBItem = "Suspension" Then
            r = Audatex.SubletType.SUSP
        ElseIf SBItem = "Tow Bar" Then
            r = Audatex.SubletType.TOWB
        ElseIf SBItem = "Interior Trim" Then
            r = Audatex.SubletType.TRIM
        ElseIf SBItem = "Transmission" Then
            r = Audatex.SubletType.TRNS
        ElseIf SBItem = "Tyre" Then
            r = Audatex.SubletType.TYRE
        ElseIf SBItem = "Wheels" Then
            r = Audatex.SubletType.WHEL
        ElseIf SBItem = "Wheel Alignment" Then
            r = Audatex.SubletType.WLGN
        ElseIf SBItem = "Others" Then
            r = Audatex.SubletType.OTH
        ElseIf SBItem = "Chassis" Then
            r = Audatex.SubletType.CHASSIS
        ElseIf SBItem = "Computer / SCAN" Then
            r = Audatex.SubletType.CPTR
        ElseIf SBItem = "Condenser" Then
            r = Audatex.SubletType.CONDENSER
        ElseIf SBItem = "Cooling (Multiple)" Then
            r = Audatex.SubletType.COOLING
        ElseIf SBItem = "Data Dot" Then
            r = Audatex.SubletType.DATADOT
        ElseIf SBItem = "DVD" Then
            r = Audatex.SubletType.DVD
        ElseIf SBItem = "Fuel Contamination" Then
            r = Audatex.SubletType.FUELCONTAMINATION
        ElseIf SBItem = "Head Lamps / Driving Lights" Then
            r = Audatex.SubletType.HLMP
        ElseIf SBItem = "Keys / Locks" Then
            r = Audatex.SubletType.KEYSLOCKS
        ElseIf SBItem = "Mech (Multiple)" Then
            r = Audatex.SubletType.MECH
        ElseIf SBItem = "Mechanical Report" Then
            r = Audatex.SubletType.MECHANICALREPORT
        ElseIf SBItem = "Motor Glass" Then
            r = Audatex.SubletType.MOTORGLASS
        ElseIf SBItem = "Occupant Safety (SRS)" Then
            r = Audatex.SubletType.OCCUPANTSAFETY
        ElseIf SBItem = "Panel Work" Then
            r = Audatex.SubletType.PANELWORK
        ElseIf SBItem = "PDR" Then
            r = Audatex.SubletType.PDR
        ElseIf SBItem = "SAT NAV" Then
            r = Audatex.SubletType.SATNAV
        ElseIf SBItem = "Sharps" Then
            r = Audatex.SubletType.SHARPS
        ElseIf SBItem = "Sun Roof" Then
            r = Audatex.SubletType.SUNROOF
        ElseIf SBItem = "Theft Report" Then
            r = Audatex.SubletType.THEFTREPORT
        Else
            r = Audatex.SubletType.OTH
        End If
        Return r
    End Function
    'VALUES TO BE RETURNED TO AUDANET
    Private Function outPartType(itemType As String) As Audatex.PartType
        ' PA, EX, SH, AP and NG map to service part types; any other item type defaults to NEW.
        Dim r As Audatex.PartType = Audatex.PartType.NEW
        If itemType = "PA" Then
            r = Audatex.PartType.NEW
        ElseIf itemType = "EX" Then
            r = Audatex.PartType.EXCH
        ElseIf itemType = "SH" Then
            r = Audatex.PartType.RECY
        ElseIf itemType = "AP" Then
            r = Audatex.PartType.ALTN
        ElseIf itemType = "NG" Then
            r = Audatex.PartType.CAFT
        End If
        Return r
    End Function

    'VALUES ACCEPTED FROM AudaNet
    Private Function inLbtType(lbr As Audatex.LabourType) As String
        ' Each labour type gets its own code, except OTH, which shares LAMS with unknown types.
        If lbr = Audatex.LabourType.MECH Then
            Return "ME"
        ElseIf lbr = Audatex.LabourType.OTH Then
            Return "LAMS"
        ElseIf lbr = Audatex.LabourType.PLAS Then
            Return "PL"
        ElseIf lbr = Audatex.LabourType.REPR Then
            Return "RP"
        ElseIf lbr = Audatex.LabourType.RI Then
            Return "RI"
        ElseIf lbr = Audatex.LabourType.RR Then
            Return "RR"
        Else
            Return "LAMS"
        End If
    End Function
    Private Function inPaintType(pnt As Audatex.PaintWorkType) As String
        Dim r As String = "S1"
        ' Only PAINM is distinguished; every other paint work type, including PAIN, gives S1.
        If pnt = Audatex.PaintWorkType.PAIN Then
            r = "S1"
        ElseIf pnt = Audatex.PaintWorkType.PAINM Then
            r = "PTM"
        End If
        Return r
    End Function
    Private Function inSublType(sbl As Audatex.SubletType) As String
        ' The first match wins, so CPTR, HLMP and MECH return "Computer", "Head Lamp" and
        ' "Mechanical". Types with no case return "Others".
        Dim r As String = "Others"
        If sbl = Audatex.SubletType.ALRM Then
            r = "Alarm"
        ElseIf sbl = Audatex.SubletType.BLBR Then
            r = "Bull Bar"
        ElseIf sbl = Audatex.SubletType.OTH Then
            r = "Others"
        ElseIf sbl = Audatex.SubletType.BUMP Then
            r = "Bumper Bar"
        ElseIf sbl = Audatex.SubletType.CPTR Then
            r = "Computer"
        ElseIf sbl = Audatex.SubletType.DCLS Then
            r = "Decals"
        ElseIf sbl = Audatex.SubletType.DIFF Then
            r = "Differential"
        ElseIf sbl = Audatex.SubletType.ELTR Then
            r = "Electrics"
        ElseIf sbl = Audatex.SubletType.ENGN Then
            r = "Engine"
        ElseIf sbl = Audatex.SubletType.EXHS Then
            r = "Exhaust"
        ElseIf sbl = Audatex.SubletType.FLTK Then
            r = "Fuel Tank"
        ElseIf sbl = Audatex.SubletType.HLMP Then
            r = "Head Lamp"
        ElseIf sbl = Audatex.SubletType.LPG Then
            r = "LPG"
        ElseIf sbl = Audatex.SubletType.MECH Then
            r = "Mechanical"
        ElseIf sbl = Audatex.SubletType.PHNE Then
            r = "Car Phone"
        ElseIf sbl = Audatex.SubletType.PNTP Then
            r = "Paint Protect"
        ElseIf sbl = Audatex.SubletType.RADI Then
            r = "Radiator"
        ElseIf sbl = Audatex.SubletType.RCDR Then
            r = "Receiver Dryer"
        ElseIf sbl = Audatex.SubletType.RSTP Then
            r = "Rust Proofing"
        ElseIf sbl = Audatex.SubletType.SFTP Then
            r = "Soft Top"
        ElseIf sbl = Audatex.SubletType.SGNW Then
            r = "Sign Writing"
        ElseIf sbl = Audatex.SubletType.SSYS Then
            r = "Sound System"
        ElseIf sbl = Audatex.SubletType.SUSP Then
            r = "Suspension"
        ElseIf sbl = Audatex.SubletType.TOWB Then
            r = "Tow Bar"
        ElseIf sbl = Audatex.SubletType.TRIM Then
            r = "Interior Trim"
        ElseIf sbl = Audatex.SubletType.TRNS Then
            r = "Transmission"
        ElseIf sbl = Audatex.SubletType.TYRE Then
            r = "Tyre"
        ElseIf sbl = Audatex.SubletType.WHEL Then
            r = "Wheels"
        ElseIf sbl = Audatex.SubletType.WLGN Then
            r = "Wheel Alignment"
        ElseIf sbl = Audatex.SubletType.CHASSIS Then
            r = "Chassis"
        ElseIf sbl = Audatex.SubletType.CPTR Then
            r = "Computer / SCAN"
        ElseIf sbl = Audatex.SubletType.CONDENSER Then
            r = "Condenser"
        ElseIf sbl = Audatex.SubletType.COOLING Then
            r = "Cooling (Multiple)"
        ElseIf sbl = Audatex.SubletType.DATADOT Then
            r = "Data Dot"
        ElseIf sbl = Audatex.SubletType.DVD Then
            r = "DVD"
        ElseIf sbl = Audatex.SubletType.FUELCONTAMINATION Then
            r = "Fuel Contamination"
        ElseIf sbl = Audatex.SubletType.HLMP Then
            r = "Head Lamps / Driving Lights"
        ElseIf sbl = Audatex.SubletType.KEYSLOCKS Then
            r = "Keys / Locks"
        ElseIf sbl = Audatex.SubletType.MECH Then
            r = "Mech (Multiple)"
        ElseIf sbl = Audatex.SubletType.MECHANICALREPORT Then
            r = "Mechanical Report"
        ElseIf sbl = Audatex.SubletType.MOTORGLASS Then
            r = "Motor Glass"
        ElseIf sbl = Audatex.SubletType.OCCUPANTSAFETY Then
            r = "Occupant Safety (SRS)"
        ElseIf sbl = Audatex.SubletType.PANELWORK Then
            r = "Panel Work"
        ElseIf sbl = Audatex.SubletType.PDR Then
            r = "PDR"
        ElseIf sbl = Audatex.SubletType.SATNAV Then
            r = "SAT NAV"
        ElseIf sbl = Audatex.SubletType.SHARPS Then
            r = "Sharps"
        ElseIf sbl = Audatex.SubletType.SUNROOF Then
            r = "Sun Roof"
        ElseIf sbl = Audatex.SubletType.THEFTREPORT Then
            r = "Theft Report"
        End If
        Return r
    End Function
    Private Function inPartType(prt As Audatex.PartType) As String
        ' AFT, AFTA and CAFT all become NG, and outPartType sends NG back as CAFT. A part
        ' downloaded as AFT or AFTA is therefore uploaded as CAFT.
        Dim r As String = "PA"
        If prt = Audatex.PartType.NEW Then
            r = "PA"
        ElseIf prt = Audatex.PartType.ALTN Then
            r = "AP"
        ElseIf prt = Audatex.PartType.AFT Then
            r = "NG"
        ElseIf prt = Audatex.PartType.EXCH Then
            r = "EX"
        ElseIf prt = Audatex.PartType.RECY Then
            r = "SH"
        ElseIf prt = Audatex.PartType.AFTA Then
            r = "NG"
        ElseIf prt = Audatex.PartType.CAFT Then
            r = "NG"
        End If
        Return r
    End Function
    'LOG IN AND OUT OF XML FILES TO FOLLOW TRANSLATION ROUDTRIP
    Private Sub logAudaOut(Req As Audatex.submitPartsRequest, Qno As Integer)
        ' Serializes the outgoing request to AudanetData\<Qno>\<n>_O.xml. Any failure is
        ' swallowed, so logging never stops an upload.
        Try
            Dim fname = doFileName(Qno, 2, False)
            Dim fs As New System.IO.StreamWriter(fname)
            Dim xmlSer As New XmlSerializer(Req.[GetType]())
            xmlSer.Serialize(fs, Req)
            fs.Close()
        Catch
        End Try
    End Sub
    Private Sub logAudaOutIn(Req As Audatex.submitPartsResponse, Qno As Integer)
        ' Serializes the submitParts response to <n>_C.xml in the same quote folder; failures are
        ' swallowed.
        Try
            Dim fname = doFileName(Qno, 3, False)
            Dim fs As New System.IO.StreamWriter(fname)
            Dim xmlSer As New XmlSerializer(Req.[GetType]())
            xmlSer.Serialize(fs, Req)
            fs.Close()
        Catch
        End Try
    End Sub
    Private Sub logAudaIn(Resp As Audatex.QuoteBody, Qno As Integer, deltaFlag As Boolean)
        ' Serializes the downloaded quote body to <n>_IO.xml, or to <n>_ID.xml when deltaFlag is
        ' set; failures are swallowed.
        Try
            Dim fname = doFileName(Qno, 1, deltaFlag)
            Dim fs As New StreamWriter(fname)
            Dim xmlser As New XmlSerializer(Resp.[GetType]())
            xmlser.Serialize(fs, Resp)
            fs.Close()
        Catch
        End Try
    End Sub

    Private Function doFileName(Qno As Integer, audaInOut As Integer, deltaFlag As Boolean) As String
        ' 1 for  filename for incoming quote deltaFlag gives usa _ID at end of filename
        ' 2 for  filename for outgoing submitPartsRequest
        ' 3 for  filename for incoming submitPartsResponse

        'directory
        Dim xmldirloc = Path.Combine(EcommsPath.DataPath, "AudanetData")
        xmldirloc = Path.Combine(xmldirloc, Qno.ToString)
        ' Creates the folder for this quote on first use.
        If Not Directory.Exists(xmldirloc) Then
            Directory.CreateDirectory(xmldirloc)
        End If
        'Filename

        Dim dir = My.Computer.FileSystem.GetFiles(xmldirloc)
        ' The number is the count of files already in the folder plus one. All suffixes share this
        ' sequence, so the numbers show the order of calls. Example: with 3 files present, an
        ' outgoing request is named 4_O.xml.
        Dim fileNo As Integer = dir.Count + 1
        ' 1 means an incoming quote: _ID when deltaFlag is set, _IO otherwise. 2 gives _O. Any
        ' other value, including 3, gives _C.
        If audaInOut = 1 Then
            If deltaFlag Then
                xmldirloc = Path.Combine(xmldirloc, fileNo.ToString & "_ID.xml")
            Else
                xmldirloc = Path.Combine(xmldirloc, fileNo.ToString & "_IO.xml")
            End If
        ElseIf audaInOut = 2 Then
            xmldirloc = Path.Combine(xmldirloc, fileNo.ToString & "_O.xml")
        Else
            xmldirloc = Path.Combine(xmldirloc, fileNo.ToString & "_C.xml")
        End If

        Return xmldirloc
    End Function

    ''' <summary>
    ''' Declared As Object, but every path returns a String.
    ''' </summary>
    Private Function saveTasks(taskresponse As Audatex.getTaskListResponse, filter As String, uid As Long) As Object
        Dim res As String = String.Empty
        Dim busstat = String.Empty
        'THIS SAVES THE FILE
        Try
            ' The full response is archived as task_<n>.xml in the ValdeTia folder; failures are
            ' ignored.
            Dim taskfileName = valdeTiaFileName("tasks", "task")
            Dim fs As New StreamWriter(taskfileName)
            Dim xmlSer As New XmlSerializer(taskresponse.[GetType]())
            xmlSer.Serialize(fs, taskresponse)
            fs.Close()
        Catch
        End Try


        'THIS WRITES A JUST REQUIRED DATA TEXT FILE
        Try
            Dim tasks As String = ""
            ' Any earlier task_<uid>.txt is deleted, so the file lists only this response's tasks.
            Dim datafileName = valdeTiaDataFile("task", uid)
            ' If taskList is Nothing, the loop throws and the catch returns the exception message.
            For Each task In taskresponse.taskList
                ' Ten fields per line in this fixed order, separated by the token "/:\".
                tasks = task.taskId & "/:\" & task.caseId & "/:\" & task.claimNumber & "/:\" & task.displayName & "/:\" & _
                    task.foreignCaseId & "/:\" & task.claimStatusVersion & "/:\" & task.taskStatus & "/:\" & task.businessStatusKind & "/:\" & _
                    task.businessStatusText & "/:\" & task.creationDate

                File.AppendAllText(datafileName, tasks & vbCrLf)

                ' Overwritten on each pass, so only the last task's status is kept.
                busstat = task.businessStatusText
            Next
            'THIS IS NOT PERFECT IT DOES NOT CONFIRM THAT ITS SAME CLAIM WITH STATUS RETURNED ONE WAY OR ANOTHER
            If InStr(filter, "display") > 0 Then
                res = busstat
            Else
                res = datafileName
            End If

            ' An empty result, from no tasks or a blank status under a display filter, becomes
            ' "RFQ Received".
            If res = "" Then res = "RFQ Received"
        Catch ex As Exception
            res = ex.Message
        End Try

        Return res
    End Function
    Private Function checkIt(task As Audatex.Task) As String
        Dim res As String = ""
        ' Returns the task's status text, or Nothing if the task has none.
        res = task.businessStatusText 'Dont need to know Value for save reasons
        Return res
    End Function

    'FUNCTIONS TO ADD CLAIM ANDB VEHICLE TO QUOTEHEDER AND ADDRESS
    Private Sub processClaim(qclaim As Audatex.Claim, vehresponse As Audatex.Vehicle,
            claimId As String, dispId As String, CompCode As String, QuoteNo As Integer)

        Dim custName As String = ""
        ' A company name takes priority; otherwise the first and last names are joined by a space.
        ' A first name alone therefore keeps a trailing space.
        If qclaim.mainContact.companyName IsNot Nothing Then
            custName = qclaim.mainContact.companyName
        Else
            If qclaim.mainContact.firstName IsNot Nothing Then
                custName = qclaim.mainContact.firstName & " "
            End If
            If qclaim.mainContact.lastName IsNot Nothing Then
                custName += qclaim.mainContact.lastName
            End If
        End If

        ' Cut to 50 characters before ReplaceQ runs; its one-for-one character swap keeps the
        ' length.
        If Len(custName) > 50 Then custName = Left(custName, 50)
        custName = ReplaceQ(custName)
        Dim lstat As String = ""
        Dim qstat As String = ""
        Dim lvals() As Object
        Dim qvals() As Object
        ' An existing header for this claimId and displayId is updated and moved to the given
        ' CompCode and QuoteNo. If none exists, new header and address rows are inserted.
        If claimExist(claimId, dispId) Then
            lstat = "update quoteheader set CompCode =?,QuoteNo=?" _
                & ", CustName=?,InsCoCode=?,ClaimNo=?" _
                & ",VehMake=?,VehModel=?,VehColour=?,Rego=?,ChassisNo=?" _
                & ",Odometr=?,InsuranceExcess=?,DateAssessed=?" _
                & ",ClaimId=?,DisplayId=? where ClaimId =? and DisplayId=?"
            ' 17 values for 17 ? marks: 15 SET values, then claimId and dispId again for the WHERE
            ' clause. Make and model are cut to 15 characters and the insurer code to 5. The
            ' odometer is sent as text, and the appointment date as a Date parameter.
            lvals = New Object() {CompCode, QuoteNo, custName, findInsCoCode(qclaim.workProvider),
                If(qclaim.claimNumber IsNot Nothing, qclaim.claimNumber, ""),
                If(vehresponse.make IsNot Nothing, Left(vehresponse.make, 15), ""),
                If(vehresponse.model IsNot Nothing, Left(vehresponse.model, 15), ""),
                If(vehresponse.color IsNot Nothing, vehresponse.color, ""),
                If(vehresponse.registration IsNot Nothing, vehresponse.registration, ""),
                If(vehresponse.vin IsNot Nothing, vehresponse.vin, ""),
                vehresponse.odometer.ToString,
                qclaim.totalExcessAmount,
                qclaim.bookingAppointmentDateTime,
                claimId, dispId, claimId, dispId}

            ' The EXISTS test finds address rows through the header's current CompCode and
            ' QuoteNo. Those rows are then moved to the new pair and marked as QUOTE addresses; 7
            ' values fill the 7 ? marks.
            qstat = "Update Address set CompCode =?,QuoteNo=?" _
                & ",PhoneNo1=?,MobPhoneNo=?,Email=?" _
                & ",AddrType='QUOTE' where exists (select * from QuoteHeader where ClaimId =? and DisplayId=?" _
                & " and QuoteHeader.CompCode = Address.CompCode and QuoteHeader.QuoteNo = Address.QuoteNo)"
            qvals = New Object() {CompCode, QuoteNo,
                If(qclaim.mainContact.phone IsNot Nothing, qclaim.mainContact.phone, ""),
                If(qclaim.mainContact.mobile IsNot Nothing, qclaim.mainContact.mobile, ""),
                If(qclaim.mainContact.email IsNot Nothing, qclaim.mainContact.email, ""),
                claimId, dispId}
        Else
            ' 15 columns, filled by 15 values in the same order.
            lstat = "Insert into QuoteHeader (CompCode, QuoteNo, CustName, InsCoCode, ClaimNo, VehMake, VehModel, VehColour, Rego, ChassisNo, Odometr, InsuranceExcess, DateAssessed, ClaimId, DisplayId) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            lvals = New Object() {CompCode, QuoteNo, custName,
                findInsCoCode(qclaim.workProvider),
                If(qclaim.claimNumber IsNot Nothing, qclaim.claimNumber, ""),
                If(vehresponse.make IsNot Nothing, Left(vehresponse.make, 15), ""),
                If(vehresponse.model IsNot Nothing, Left(vehresponse.model, 15), ""),
                If(vehresponse.color IsNot Nothing, vehresponse.color, ""),
                If(vehresponse.registration IsNot Nothing, vehresponse.registration, ""),
                If(vehresponse.vin IsNot Nothing, vehresponse.vin, ""),
                vehresponse.odometer.ToString,
                qclaim.totalExcessAmount,
                qclaim.bookingAppointmentDateTime,
                claimId, dispId}

            ' A new address row is always created with AddrType 'QUOTE'.
            qstat = "Insert into Address (CompCode, QuoteNo, PhoneNo1, MobPhoneNo,Email, AddrType) values (?,?,?,?,?,'QUOTE')"
            qvals = New Object() {CompCode, QuoteNo,
                If(qclaim.mainContact.phone IsNot Nothing, qclaim.mainContact.phone, ""),
                If(qclaim.mainContact.mobile IsNot Nothing, qclaim.mainContact.mobile, ""),
                If(qclaim.mainContact.email IsNot Nothing, qclaim.mainContact.email, "")}
        End If
        ' The address goes first, while the header still holds the quote it was stored under.
        executeSql(qstat, _audadbLoc, qvals)
        executeSql(lstat, _audadbLoc, lvals)
        'ARCHIVE AS CLAIM FILE (for oppurtunity to pull up something by claim number etc )
        Try
            ' The claim XML is archived as C_<n>.xml in the ValdeTia folder. Failures are ignored,
            ' and the database writes above are kept either way.
            Dim cfile = valdeTiaFileName(QuoteNo.ToString, "C")
            Dim fs As New StreamWriter(cfile)
            Dim xmlSer As New XmlSerializer(qclaim.[GetType]())
            xmlSer.Serialize(fs, qclaim)

            fs.Close()
        Catch
        End Try

    End Sub

    Private Sub processVeh(qveh As Audatex.Vehicle, qNum As String)
        'ARCHIVE AS Vehicle FILE (for oppurtunity to pull up something by claim number etc )
        Try
            ' The vehicle XML is archived as V_<n>.xml in the ValdeTia folder; failures are
            ' ignored.
            Dim cfile = valdeTiaFileName(qNum, "V")
            Dim fs As New StreamWriter(cfile)
            Dim xmlSer As New XmlSerializer(qveh.[GetType]())
            xmlSer.Serialize(fs, qveh)

            fs.Close()
        Catch
        End Try
    End Sub

    Private Function findInsCoCode(prov As String) As String
        findInsCoCode = ""
        ' Keeps at most the first five characters, so "ABCDEFG" gives "ABCDE"; Nothing gives "".
        If prov IsNot Nothing Then
            findInsCoCode = If(prov.Length > 5, Left(prov, 5), prov)
        End If
    End Function


    'check if claim already exists
    Private Function claimExist(claimId As String, dispId As String)
        claimExist = False
        Try
            ' Returns a Boolean through an implicit Object return type. Any query failure returns
            ' False, and processClaim then takes the insert path.
            Dim unColumnName = "Select * from QuoteHeader where claimid =? and displayId=?"
            Dim dtH = getAccessTable(unColumnName, _audadbLoc, claimId, dispId)
            If dtH.Rows.Count <> 0 Then
                claimExist = True
            End If

        Catch ex As Exception
            claimExist = False
        End Try
    End Function

    'CREATES A FILENAME FOR ANXML OUTPUT
    Private Function valdeTiaFileName(claimref As String, s As String) As String
        Dim xmldirloc = Path.Combine(EcommsPath.DataPath, "ValdeTia")
        If Not Directory.Exists(xmldirloc) Then System.IO.Directory.CreateDirectory(xmldirloc)
        Dim dir = My.Computer.FileSystem.GetFiles(xmldirloc)

        ' The number counts every file in the ValdeTia folder, including the .txt data files, so
        ' all prefixes share one sequence. Example: with 7 files present, the claim archive
        ' becomes C_8.xml.
        Dim fileNo As Integer = dir.Count + 1
        xmldirloc = Path.Combine(xmldirloc, s & "_" & fileNo.ToString & ".xml")
        Return xmldirloc
    End Function
    Private Function valdeTiaDataFile(filetype As String, uid As Long) As String
        Dim xmldirloc = Path.Combine(EcommsPath.DataPath, "ValdeTia")
        If Not Directory.Exists(xmldirloc) Then System.IO.Directory.CreateDirectory(xmldirloc)
        xmldirloc = Path.Combine(xmldirloc, filetype & "_" & uid.ToString & ".txt")
        ' Deleting the file gives each run's AppendAllText calls an empty file to start from. The
        ' name depends only on the type and the id, for example quote_1234.txt.
        If File.Exists(xmldirloc) Then File.Delete(xmldirloc)
        Return xmldirloc
    End Function

    Private Sub logValdeTiaCalcId(calcNo, claimId, dispId)
        Dim lstat = "Update Tasks  set calculationId=?, " & "Updated=? " & "where claimNumber= ? and displayName =?"
        ' Updates existing Tasks rows only. If no row matches claimNumber and displayName, nothing
        ' is stored and the "=" check never matches. Now is passed as a Date, so addParams types
        ' it as one.
        executeSql(lstat, _audadbLoc, calcNo, Now, claimId, dispId)
        Return
    End Sub
    Private Function checkValdeTiaCalcId(calcNo, claimId, dispId)
        Dim lstat = ""
        Try
            Dim unColumnName = "Select * from tasks where claimNumber =? and displayName=?"
            Dim dtH = getAccessTable(unColumnName, _audadbLoc, claimId, dispId)
            ' Returns "=" when any matching row's calculationid equals calcNo (a late-bound
            ' comparison), and an empty string otherwise. Query errors also give "".
            If dtH.Rows.Count <> 0 Then
                For Each ro In dtH.Rows
                    If Not ro.IsNull("calculationid") Then
                        If ro.Item("calculationid") = calcNo Then
                            lstat = "="
                        End If
                    End If
                Next


            End If

        Catch ex As Exception
            lstat = ""
        End Try
        Return lstat
    End Function

    Private Function getQuoteData(uid As String, pwd As String, requestNumber As String, requestVersionNumber As String, CompCode As String, _
                                  QNo As Integer, LocUid As Integer, deltaFlag As Boolean, ifValdetia As Boolean, calcStage As Integer) As Audatex.downloadQuoteResponse
        Try
            ' calculation carries the stage number straight from calcStage.
            Dim quoteReq As New Audatex.downloadQuoteRequest With
                                {
                                .credential = New Audatex.Credential With {.userId = uid, .password = pwd},
                                .versions = New Audatex.Versions With {.generator = _generator, .version = _version},
                                .downloadDelta = deltaFlag, 'totally ignored by audanet it seems
                                .calculation = calcStage
                                }
            Dim ReqId As New List(Of Audatex.ItemsChoiceType2)
            ' The claim is identified the same way as in UploadQuote: claimNumber and displayName
            ' for ValdeTia, otherwise the quote request number and version.
            If ifValdetia Then
                Dim coll = New List(Of Object) From {requestNumber, requestVersionNumber}
                ReqId.Add(Audatex.ItemsChoiceType2.claimNumber)
                ReqId.Add(Audatex.ItemsChoiceType2.displayName)
                quoteReq.Items = coll.ToArray
                quoteReq.ItemsElementName = ReqId.ToArray
            Else
                Dim coll = New List(Of Object) From {requestNumber, CShort(requestVersionNumber)}
                ReqId.Add(Audatex.ItemsChoiceType2.quoteRequestNumber)
                ReqId.Add(Audatex.ItemsChoiceType2.quoteRequestVersionNumber)
                quoteReq.Items = coll.ToArray
                quoteReq.ItemsElementName = ReqId.ToArray
            End If
            Dim xmlresponse As Audatex.downloadQuoteResponse 'xml response as its saved for reprocessing
            Using oserv As New Audatex.BMSService
                xmlresponse = oserv.downloadQuote(quoteReq)
            End Using
            ' On any exception the empty Catch runs and the function returns Nothing, which
            ' DownloadQuote reports as "Timeout".
            Return xmlresponse
        Catch ex As Exception
        End Try
    End Function
    'AVOID QUOTE IN FILENAMES
    Private Function ReplaceQ(t As String)
        ' Turns apostrophes into backticks so the text can sit inside single-quoted SQL literals
        ' in the generated statements. ReplaceQback reverses this when data goes back to the
        ' service.
        Return Replace(t, "'", "`")
    End Function
    Private Function ReplaceQback(t As String)
        Return Replace(t, "`", "'")
    End Function

End Class
