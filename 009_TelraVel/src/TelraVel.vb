' Exchanges repair-quote data between local Access databases and a remote quote service reached
' through the BMSService proxy. Each public entry point first stores its arguments in instance
' fields with setParams, and the private helpers read those fields, so a helper only sees the
' identifiers of the call that set them. Downloads run from DownloadTasks, which upserts task
' rows, through DownloadQuote, which picks the download mode from the task's status, clears the
' quote's lines in auda.mdb and inserts the returned lines. Uploads read grouped lines from
' eq.mdb, send them section by section, and rebuild auda.mdb's lines from what the service sends
' back. Request and response XML is logged under the data path, with passwords left out of the
' request logs.
Imports System.IO

''' <summary>
''' The class is exposed to COM under the three identifiers declared below, so the public functions
''' are what COM callers see; changing an identifier breaks registrations made with the old one.
''' </summary>
<ComClass(TelraVel.ClassId, TelraVel.InterfaceId, TelraVel.EventsId)> _
Public Class TelraVel

#Region "COM GUIDs"
    ''' <summary>
    ''' These constants feed the ComClass attribute above and must stay valid GUID strings.
    ''' </summary>
    Public Const ClassId As String = "ECB6FBA2-3531-4931-B2DD-4085413B9F0C"
    Public Const InterfaceId As String = "BB145126-827F-4022-8773-C928694F3818"
    Public Const EventsId As String = "36DCD106-60F4-4EAF-AF24-5923DCED838D"
#End Region

    ''' <summary>
    ''' Both values are copied into the Versions block of every request this class builds.
    ''' </summary>
    Private Const _generator As String = "YOUR_GENERATOR_CODE"
    Private Const _version As String = "DRAREBEX.DRAREBEXAccess.1"

    ''' <summary>
    ''' Credentials set by setParams and reused by every helper that builds a request from fields
    ''' rather than arguments.
    ''' </summary>
    Private _uid As String
    Private _pwd As String
    ''' <summary>
    ''' Depending on valdetiaType, these two hold either the quote request number and its numeric
    ''' version, or the claim number and display name.
    ''' </summary>
    Private _requestNumber As String
    Private _requestVersionNumber As String
    ''' <summary>
    ''' UploadFiles stores a file path here rather than a company code, and submitPhoto reads the
    ''' path back from this field.
    ''' </summary>
    Private _compCode As String
    Private _qNo As Integer
    ''' <summary>
    ''' Nullable so setParams can clear them; DownloadQuote overwrites _deltaFlag and _calcStage
    ''' from the task status before getQuoteData reads them.
    ''' </summary>
    Private _deltaFlag As Boolean?
    Private _valdetiaType As Integer?
    Private _calcStage As Integer?
    ''' <summary>
    ''' Cached log file names from doFileName: once set, every later outgoing or response log of
    ''' this instance goes to the same file until sendAudaBridge resets them.
    ''' </summary>
    Private _reqValdeTiaFileName As String
    Private _respValdeTiaFileName As String

    ''' <summary>
    ''' Paths are fixed when the instance is built: eq.mdb is read as the source of uploads, while
    ''' auda.mdb receives the downloaded lines, tasks, headers and addresses.
    ''' </summary>
    Private ReadOnly _eqdbLoc As String = Path.Combine(EcommsPath.DataPath, "eq.mdb")
    Private ReadOnly _melnerouserdbLoc As String = Path.Combine(EcommsPath.DataPath, "melnerouser.mdb")
    Private ReadOnly _audadbLoc As String = Path.Combine(EcommsPath.DataPath, "auda.mdb")
    ''' <summary>
    ''' The images folder is a sibling of the data folder. Example: a DataPath of C:\App\Data gives
    ''' C:\App\images.
    ''' </summary>
    Private ReadOnly _imageDir As String = Path.Combine(Directory.GetParent(EcommsPath.DataPath).FullName, "images")

    ''' <summary>
    ''' Shared by all instances and guarded by SyncLock in logSerializer. Serializers built with
    ''' attribute overrides are not cached by the framework, so keeping one per type avoids
    ''' generating a new serializer assembly on every log write.
    ''' </summary>
    Private Shared ReadOnly _logSerializers As New Dictionary(Of Type, System.Xml.Serialization.XmlSerializer)

#Region "Set Params"
    ''' <summary>
    ''' The optional arguments default to Nothing, so DownloadFiles and UploadFiles clear the delta
    ''' flag, type and stage left by an earlier call on the same instance, and UploadQuote leaves
    ''' the stage at Nothing.
    ''' </summary>
    Private Sub setParams(ByVal uid As String, ByVal pwd As String, ByVal requestNumber As String, ByVal requestVersionNumber As String, ByVal CompCode As String, ByVal QNo As Integer, Optional ByVal deltaFlag As Boolean? = Nothing, Optional ByVal valdetiaType As Integer? = Nothing, Optional ByVal calcStage As Integer? = Nothing)
        _uid = uid
        _pwd = pwd
        _requestNumber = requestNumber
        _requestVersionNumber = requestVersionNumber
        _compCode = CompCode
        _qNo = QNo
        _deltaFlag = deltaFlag
        _valdetiaType = valdetiaType
        _calcStage = calcStage
    End Sub
#End Region

    ''' <summary>
    ''' Returns a line count as text on success, "N" when the quote came back with no lines, "="
    ''' when a type 1 calculation id has not changed, "NA" for an unavailable calculation, or a
    ''' status or service message otherwise.
    ''' </summary>
    Public Function DownloadQuote(ByVal uid As String, ByVal pwd As String, ByVal requestNumber As String, ByVal requestVersionNumber As String, ByVal CompCode As String, ByVal QNo As Integer, ByVal deltaFlag As Boolean, ByVal valdetiaType As Integer, ByVal calcStage As Integer) As String
        setParams(uid, pwd, requestNumber, requestVersionNumber, CompCode, QNo, deltaFlag, valdetiaType, calcStage)
        Dim response As Audatex.downloadQuoteResponse
        ' The task lookup runs on a separate instance; DownloadTasks works from its arguments
        ' only, so this instance's fields are unaffected.
        Dim c As New TelraVel
        Dim msg As String = String.Empty
        Try
            ' valdetiaType 0 filters tasks by the request number, other types by the version value.
            ' Example: requestNumber ABC1 gives the filter displayName="ABC1".
            If _valdetiaType = 0 Then
                msg = c.DownloadTasks(uid, pwd, CompCode, "displayName=""" & _requestNumber & """", 0)
            Else
                msg = c.DownloadTasks(uid, pwd, CompCode, "displayName=""" & _requestVersionNumber & """", 0)
            End If
            ' The task's business status chooses the download mode. "Created" and "RFQ Received"
            ' ask for stage 4 without delta, "Authorised" for stage 0 without delta,
            ' "Supplementary Added" for stage 4 with delta, and the two supplementary-authorised
            ' statuses and the reopened status ask for delta while keeping the caller's stage.
            If msg = "Created" Or msg = "RFQ Received" Then
                _calcStage = 4
                _deltaFlag = False
            ElseIf msg = "Authorised" Then
                _calcStage = 0
                _deltaFlag = False
            ElseIf msg = "Supp Authorised" Or msg = "Modified Supplementary Authorised" Then
                _deltaFlag = True
            ElseIf msg = "Supplementary Added" Then
                _calcStage = 4
                _deltaFlag = True
            ElseIf msg = "Pending Auth" OrElse msg = "Potential Total Loss" Then
                Return msg
            ElseIf msg = "Reopened -Supp Added" Then
                _deltaFlag = True
            ElseIf msg = "Supp Auth.Rejected" OrElse msg = "Supp Pending Auth" Then
                Return msg
            Else
                Return msg
            End If
            ' The quote's existing auda.mdb lines are removed before the download is attempted, so
            ' a failed download leaves the quote with no lines there.
            executeSql("DELETE QuoteDetails.QuoteNo FROM QuoteDetails WHERE QuoteDetails.QuoteNo=" & _qNo, _audadbLoc)
            ' getQuoteData reads _deltaFlag and _calcStage as just set from the status. It returns
            ' Nothing when the call throws; the next line then throws, and the inner handler
            ' returns that exception's message.
            response = getQuoteData()
            Try
                msg = response.serviceResponse.Message
                ' Lines are written only when the service reports severity 0 and a quote body is
                ' present.
                If response.serviceResponse.Severity = 0 AndAlso response.quoteBody IsNot Nothing Then
                    'check the checksum of calcID to decide if needed to get the quote response 
                    If valdetiaType = 1 Then
                        ' "=" means the calculation id matches the one logValdeTiaCalcId stored on an
                        ' earlier download, so nothing is written and the caller gets "=".
                        If checkValdeTiaCalcId(response.quoteBody.calculationId, requestNumber, requestVersionNumber) = "=" Then
                            msg = "="
                            Return msg
                        End If
                    End If
                    ' fillInTable returns the number of rows it inserted, including a discount
                    ' row. The log file name uses the caller's deltaFlag argument rather than the
                    ' value picked from the task status.
                    Dim noLines = fillInTable(response)
                    logAudaIn(response.quoteBody, _qNo, deltaFlag)
                    ' Example: three labours and two paints give 5, returned as "5". Only a
                    ' non-empty download with valdetiaType above 0 records the calculation id for
                    ' the next type 1 comparison.
                    If noLines = 0 Then
                        msg = "N"
                    Else
                        If valdetiaType > 0 Then
                            logValdeTiaCalcId(response.quoteBody.calculationId, requestNumber, requestVersionNumber)
                        End If
                        msg = noLines.ToString
                    End If
                Else
                    ' For valdetiaType above 0, this one service message is shortened to "NA"; any
                    ' other message is passed through as it came.
                    If valdetiaType > 0 Then
                        If response.serviceResponse.Message = "Requested calculation Is Not available on this task" Then
                            msg = "NA"
                        Else
                            msg = String.Format("{0}", msg)
                        End If
                    Else
                        msg = String.Format("{0}", msg)
                    End If
                End If
            Catch ex As Exception
                ' The exception text replaces the message, so the caller gets it instead of a
                ' status code.
                msg = ex.Message
            End Try
        Catch ex As Exception
        End Try
        ' When the outer handler catches an exception, msg keeps whatever value it held at that
        ' point.
        Return msg
    End Function

    ''' <summary>
    ''' valdetiaType 2 sends each section through the claim number and display name calls; other types
    ''' send parts only, type 1 by claim number and display name as its download does, type 0 by
    ''' request number. supFlag is stored as the delta flag. Any exception returns "Oops".
    ''' </summary>
    Public Function UploadQuote(ByVal uid As String, ByVal pwd As String, ByVal requestNumber As String, ByVal requestVersionNumber As String, ByVal CompCode As String, ByVal QNo As Integer, ByVal supFlag As Boolean, ByVal valdetiaType As Integer) As String
        ' No calculation stage is passed, so _calcStage is Nothing during an upload.
        setParams(uid, pwd, requestNumber, requestVersionNumber, CompCode, QNo, supFlag, valdetiaType)
        Dim msg As String = String.Empty
        Try
            If valdetiaType = 2 Then
                msg = sendAudaBridge(supFlag)
            Else
                msg = sendAudaNet(supFlag)
            End If
        Catch ex As Exception
            msg = "Oops"
        End Try
        Return msg
    End Function

    ''' <summary>
    ''' Fetches the claim, then the vehicle, with the same identifiers. Local rows are written only
    ''' when both calls return severity 0. The result is "Done" when a claim came back and the
    ''' vehicle call succeeded, else the service's message.
    ''' </summary>
    Public Function DownloadValdeTiaClaim(ByVal uid As String, ByVal pwd As String, ByVal CompCode As String, ByVal QuoteNo As Integer, ByVal claimId As String, ByVal dispId As String) As String

        Dim gcReq As New Audatex.getClaimInfoRequest
        Dim gvReq As Audatex.getVehicleInfoRequest
        Dim gcResp As Audatex.getClaimInfoResponse
        Dim gvResp As Audatex.getVehicleInfoResponse

        ' Both calls in this method carry the same credentials and version block; the vehicle
        ' request is filled the same way further down.
        With gcReq
            .credential = New Audatex.Credential With {
              .userId = uid,
              .password = pwd
            }
            .versions = New Audatex.Versions With {
               .generator = _generator,
               .version = _version
            }
        End With
        ' Items and ItemsElementName are parallel arrays: element i of the names says how item i
        ' is serialized, so both lists must be added to in the same order.
        Dim paramTypes As New List(Of Audatex.ItemsChoiceType2)
        Dim claimItems As List(Of Object)
        Dim items As New List(Of Object)
        items.Add(claimId)
        items.Add(dispId)
        claimItems = items
        paramTypes.Add(Audatex.ItemsChoiceType2.claimNumber)
        paramTypes.Add(Audatex.ItemsChoiceType2.displayName)
        ' ToArray makes a fresh array each time, so the claim and vehicle requests do not share
        ' arrays.
        gcReq.Items = claimItems.ToArray
        gcReq.ItemsElementName = paramTypes.ToArray
        Dim msg As String
        Try
            Using service As New Audatex.BMSService
                gcResp = service.getClaimInfo(gcReq)
                If gcResp.serviceResponse.Severity = 0 Then
                    gvReq = New Audatex.getVehicleInfoRequest
                    With gvReq
                        .credential = New Audatex.Credential With {
                          .userId = uid,
                          .password = pwd
                        }
                        .versions = New Audatex.Versions With {
                           .generator = _generator,
                           .version = _version
                        }
                    End With
                    ' The vehicle call is made only after the claim call returned severity 0.
                    gvReq.Items = claimItems.ToArray
                    gvReq.ItemsElementName = paramTypes.ToArray
                    Using vservice As New Audatex.BMSService
                        gvResp = vservice.getVehicleInfo(gvReq)
                        If gvResp.serviceResponse.Severity = 0 Then
                            ' processClaim writes the address and header rows and saves the claim
                            ' XML; processVeh then saves the vehicle XML under the same quote
                            ' number.
                            processClaim(gcResp.claim, gvResp.vehicle, claimId, dispId, CompCode, QuoteNo)
                            processVeh(gvResp.vehicle, QuoteNo)
                        Else
                            msg = gvResp.serviceResponse.Message
                        End If
                    End Using

                End If
            End Using

            ' msg starts as Nothing and is set only by a vehicle error, so "Done" means neither a
            ' vehicle error nor a missing claim occurred.
            If gcResp.claim Is Nothing Then
                msg = gcResp.serviceResponse.Message
            ElseIf msg Is Nothing Then
                msg = "Done"
            End If

        Catch ex As Exception
            msg = ex.Message
        End Try
        Return msg
    End Function

    ''' <summary>
    ''' Returns the last task's business status text when the call succeeds, otherwise a formatted
    ''' error or the exception text; DownloadQuote compares this text against known statuses.
    ''' </summary>
    Public Function DownloadTasks(ByVal uid As String, ByVal pwd As String, ByVal CompCode As String, ByVal filter As String, ByVal viewType As Integer) As String

        Dim gcReq As New Audatex.getTaskListRequest
        Dim gfQ As New Audatex.getFileListRequest
        Dim gcResp As Audatex.getTaskListResponse
        Dim msg As String = String.Empty
        Try
            With gcReq
                .credential = New Audatex.Credential With {
                  .userId = uid,
                  .password = pwd
                }
                .versions = New Audatex.Versions With {
                   .generator = _generator,
                   .version = _version
                }
                ' The filter text is passed through as given. Example: DownloadQuote sends
                ' displayName="ABC1" for request number ABC1.
                .filter = filter
                .view = viewType
            End With
            With gfQ
                .credential = New Audatex.Credential With {
                  .userId = uid,
                  .password = pwd
                }
                .versions = New Audatex.Versions With {
                   .generator = _generator,
                   .version = _version
                }
            End With

            ' The proxy is disposed right after the call; the response stays usable afterwards.
            Using service As New Audatex.BMSService
                gcResp = service.getTaskList(gcReq)
            End Using
            msg = gcResp.serviceResponse.Message
            ' On severity 0, saveTasks logs the response and upserts every task before returning
            ' the last status. Other severities become, for example, "Error: X, Severity: 2" for
            ' message X at severity 2.
            If gcResp.serviceResponse.Severity = 0 Then
                'save the xml file
                msg = saveTasks(gcResp, filter)
            Else
                msg = String.Format("Error: {0}, Severity: {1}", msg, gcResp.serviceResponse.Severity)
            End If

        Catch ex As Exception
            msg = ex.Message
        End Try
        Return msg
    End Function
    ''' <summary>
    ''' Returns the constant "A" without touching any state or the service.
    ''' </summary>
    Public Function ImHere() As Object
        Return "A"
    End Function

    ''' <summary>
    ''' The type, delta flag and stage are cleared by setParams; getallFiles identifies the quote by
    ''' request number and a numeric version.
    ''' </summary>
    Public Function DownloadFiles(ByVal uid As String, ByVal pwd As String, ByVal requestNumber As String, ByVal requestVersionNumber As String, ByVal CompCode As String, ByVal QNo As Integer) As String
        Dim msg As String = String.Empty
        setParams(uid, pwd, requestNumber, requestVersionNumber, CompCode, QNo)
        msg = getallFiles()

        Return msg
    End Function

    Public Function UploadFiles(ByVal uid As String, ByVal pwd As String, ByVal requestNumber As String, ByVal requestVersionNumber As String, ByVal Fl As String, ByVal QNo As Integer) As String
        Dim msg As String = String.Empty
        ' The file path Fl is passed in the company code position, so it lands in _compCode, where
        ' submitPhoto looks for it.
        setParams(uid, pwd, requestNumber, requestVersionNumber, Fl, QNo)
        msg = submitPhoto()
        Return msg
    End Function

#Region "Access DB queries"
    ''' <summary>
    ''' A connection is opened per call and closed by Using when the table is filled. The values
    ''' bind in order to the ? marks in selectText.
    ''' </summary>
    Private Function getAccessTable(ByVal selectText As String, ByVal dbName As String, ByVal ParamArray values() As Object) As DataTable
        Dim tb As New DataTable
        Using con = getOpenConnection(dbName)
            Dim cmd As New OleDb.OleDbCommand(selectText, con)
            addParams(cmd, values)
            Dim da As New OleDb.OleDbDataAdapter(cmd)
            da.Fill(tb)
        End Using
        Return tb
    End Function

    ''' <summary>
    ''' Same connection and binding pattern as getAccessTable, for statements that return no rows.
    ''' </summary>
    Private Sub executeSql(ByVal actionText As String, ByVal dbName As String, ByVal ParamArray values() As Object)
        Using con = getOpenConnection(dbName)
            Dim cmd As New OleDb.OleDbCommand(actionText, con)
            addParams(cmd, values)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub addParams(ByVal cmd As OleDb.OleDbCommand, ByVal values() As Object)
        'positional parameters, in the order of the ? marks
        For i As Integer = 0 To values.Length - 1
            Dim value As Object = values(i)
            ' A Nothing value is stored as an empty string rather than as a database null.
            If value Is Nothing Then value = ""
            cmd.Parameters.AddWithValue("@p" & i.ToString, value)
        Next
    End Sub

    ''' <summary>
    ''' Part lines of the quote with AudaType 'A', excluding LAMS and any item type starting with
    ''' SB. Rows sharing a line, type and description are merged: amounts are summed, and the last
    ''' part number and rate are kept.
    ''' </summary>
    Private Function loadPartsA() As DataTable
        Dim sql As String = "select  Audaline, QuoteNo, ItemType, Sum(DollarsQuoted) as DollarsQuoted, Description " &
            ",Last(PartNumber) as PartNumber, Last(Rate) as Rate  from QuoteDetails where Compcode=? and QuoteNo=" & _qNo & "  and Partline = true " &
            " and ItemType<>'LAMS' and Left(ItemType,2)<>'SB' and Audatype = 'A'" & _
                " GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, " & _
                "QuoteDetails.ItemType, QuoteDetails.Audatype, QuoteDetails.Description"
        Dim partTable As DataTable = getAccessTable(sql, _eqdbLoc, _compCode)
        Return partTable
    End Function

    ''' <summary>
    ''' Counterpart of loadPartsA for AudaType other than 'A' or null, so the two queries together
    ''' cover the same part lines as loadPartsX.
    ''' </summary>
    Private Function loadPartsN() As DataTable
        Dim sql As String = "select  Audaline, QuoteNo, ItemType, Sum(DollarsQuoted) as DollarsQuoted, Description " &
            ",Last(PartNumber) as PartNumber, Last(Rate) as Rate from QuoteDetails where Compcode=? and QuoteNo=" & _qNo & "  and Partline = true " &
            " and ItemType<>'LAMS' and Left(ItemType,2)<>'SB' and (Audatype <> 'A' or Audatype is null)" & _
                " GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, " & _
                "QuoteDetails.ItemType, QuoteDetails.Audatype, QuoteDetails.Description"
        Dim partTable As DataTable = getAccessTable(sql, _eqdbLoc, _compCode)
        Return partTable
    End Function

    ''' <summary>
    ''' AudaType is neither filtered nor grouped on, so A and N rows with the same line, type and
    ''' description merge into one row.
    ''' </summary>
    Private Function loadPartsX() As DataTable
        Dim sql As String = "select  Audaline, QuoteNo, ItemType, Sum(DollarsQuoted) as DollarsQuoted, Description " &
            ",Last(PartNumber) as PartNumber, Last(Rate) as Rate  from QuoteDetails where Compcode=? and QuoteNo=" & _qNo & "  and Partline = true " &
            " and ItemType<>'LAMS' and Left(ItemType,2)<>'SB'" & _
                " GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, " & _
                "QuoteDetails.ItemType, QuoteDetails.Description"
        Dim partTable As DataTable = getAccessTable(sql, _eqdbLoc, _compCode)
        Return partTable
    End Function

    ''' <summary>
    ''' With supFlag set, only SBMS sublets are read; otherwise both SBMS and SBDB. Example: a quote
    ''' with one SBMS and one SBDB line returns one row with supFlag set and two without.
    ''' </summary>
    Private Function loadSublets(ByVal supFlag As Boolean) As DataTable
        Dim itemTypeClause As String = String.Empty
        If supFlag Then
            itemTypeClause = "ItemType = 'SBMS'"
        Else
            itemTypeClause = "(ItemType = 'SBMS' or ItemType = 'SBDB')"
        End If
        ' All columns are selected because sendSublets reads ItemNo as the sublet type name and
        ' ItemType as the management flag.
        Dim sql As String = "select * from QuoteDetails " &
                    "where Compcode=? and QuoteNo=" & _qNo & "  and Partline = true " &
                    "and " & itemTypeClause
        Dim sublTable As DataTable = getAccessTable(sql, _eqdbLoc, _compCode)
        Return sublTable
    End Function

    ''' <summary>
    ''' The join to ItemTypes supplies the labour, paint and part flags. Rows count as labour when
    ''' they are labour-only items or have the LAMS type, whatever their flags, and deleted rows and
    ''' SB types are left out.
    ''' </summary>
    Private Function loadLabours() As DataTable
        Dim sql As String = "select Audaline, QuoteNo, QuoteDetails.ItemType, Sum(DollarsQuoted) as DollarsQuoted," & _
                "Sum(HoursQuoted) as HoursQuoted, QuoteDetails.Description, Last(QuoteDetails.Rate) as Rate, " & _
                " ItemTypes.Description as ItDesc, SummaryItemType FROM QuoteDetails " & _
                "INNER JOIN ItemTypes ON QuoteDetails.ItemType = ItemTypes.ItemType" & _
                " where Compcode=? and QuoteNo=" & _qNo & _
                " and (labouritem = true and paintitem = false and partitem = false " & _
                " or QuoteDetails.ItemType='LAMS')" & _
                " and deleted = false and left(QuoteDetails.ItemType,2)<>'SB' " & _
                " GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, " & _
                "QuoteDetails.ItemType, QuoteDetails.Audatype, QuoteDetails.Description, ItemTypes.Description,SummaryItemType"
        Dim laboursTable As DataTable = getAccessTable(sql, _eqdbLoc, _compCode)
        Return laboursTable
    End Function
    ''' <summary>
    ''' Paint rows are paint items that are not parts, with the same grouping as loadLabours; hours
    ''' and amounts are summed per group.
    ''' </summary>
    Private Function loadPaints() As DataTable
        Dim sql As String = "select Audaline, QuoteNo, QuoteDetails.ItemType, Sum(DollarsQuoted) as DollarsQuoted," & _
                "Sum(HoursQuoted) as HoursQuoted, QuoteDetails.Description, Last(QuoteDetails.Rate) as Rate, " & _
                " ItemTypes.Description as ItDesc, SummaryItemType FROM QuoteDetails " & _
                "INNER JOIN ItemTypes ON QuoteDetails.ItemType = ItemTypes.ItemType" & _
                " where Compcode=? and QuoteNo=" & _qNo & _
                " and paintitem = true and partitem = false" & _
                " and deleted = false and left(QuoteDetails.ItemType,2)<>'SB' " & _
                " GROUP BY QuoteDetails.Audaline, QuoteDetails.QuoteNo, QuoteDetails.Compcode, QuoteDetails.Partline, " & _
                "QuoteDetails.ItemType, QuoteDetails.Audatype, QuoteDetails.Description, ItemTypes.Description,SummaryItemType"
        Dim laboursTable As DataTable = getAccessTable(sql, _eqdbLoc, _compCode)
        Return laboursTable
    End Function

#End Region

#Region "Fill out Ecomms Tables and Save Audapid XML File."


    ''' <summary>
    ''' Rows are inserted in a fixed order: labours, paints, service-listed parts, other parts,
    ''' sublets, then any discount. Each get call writes SeqNo + 1, so the sequence runs from 1.
    ''' Example: 3 labours, 2 paints and a discount get 1-3, 4-5 and 6, and 6 is returned.
    ''' </summary>
    Private Function fillInTable(ByVal response As Audatex.downloadQuoteResponse) As Integer
        Dim SeqNo As Integer = 0
        If response.quoteBody.labours IsNot Nothing Then
            For Each lbr In response.quoteBody.labours
                getLbr(lbr, _qNo, SeqNo)
                SeqNo += 1
            Next
        End If
        If response.quoteBody.paints IsNot Nothing Then
            For Each paint In response.quoteBody.paints
                getPaint(paint, _qNo, SeqNo)
                SeqNo += 1
            Next
        End If
        If response.quoteBody.audaNetParts IsNot Nothing Then
            For Each part In response.quoteBody.audaNetParts
                getPart(part, CByte(0), _qNo, SeqNo)
                SeqNo += 1
            Next
        End If
        If response.quoteBody.nonAudaNetParts IsNot Nothing Then
            For Each part In response.quoteBody.nonAudaNetParts
                getPart(part, CByte(1), _qNo, SeqNo)
                SeqNo += 1
            Next
        End If
        If response.quoteBody.sublets IsNot Nothing Then
            For Each subl In response.quoteBody.sublets
                getSubl(subl, _qNo, SeqNo)
                SeqNo += 1
            Next
        End If
        ' A zero discount adds no row and is not counted.
        If response.quoteBody.discount <> 0 Then
            getDisc(response.quoteBody.discount, _qNo, SeqNo)
            SeqNo += 1
        End If
        Return SeqNo
    End Function
    ''' <summary>
    ''' Returns 1 when either part list is present, even an empty one, and 0 when both are Nothing;
    ''' sendAudaNet and submitBridgeParts map 0 to "N" and "EP/".
    ''' </summary>
    Private Function fillOutPaTable(ByVal response As Audatex.submitPartsResponse) As Byte
        Dim Res As Byte = 0
        If response.nonAudaNetParts IsNot Nothing Then
            For Each part In response.nonAudaNetParts
                ' The fixed values 1 and 2 become SeqNo 2 for every non-listed part and 3 for
                ' every listed part.
                getPart(part, CByte(1), _qNo, 1)
            Next
            Res = 1
        End If
        If response.audaNetParts IsNot Nothing Then
            For Each part In response.audaNetParts
                getPart(part, CByte(0), _qNo, 2)
            Next
            Res = 1
        End If

        Return Res
    End Function
    ''' <summary>
    ''' Res is still 0 inside the loop, so every labour row is written with SeqNo 1.
    ''' </summary>
    Private Function fillLaborTable(ByVal response As Audatex.submitLabourResponse) As Byte
        Dim Res As Byte = 0
        If response.labours IsNot Nothing Then
            For Each lbr In response.labours
                getLbr(lbr, _qNo, Res)
            Next
            Res = 1
        End If
        Return Res
    End Function
    Private Function fillPaintTable(ByVal response As Audatex.submitPaintResponse) As Byte
        Dim Res As Byte = 0
        If response.paints IsNot Nothing Then
            For Each paint In response.paints
                getPaint(paint, _qNo, Res)
            Next
            Res = 1
        End If
        Return Res
    End Function
    ''' <summary>
    ''' Every sublet row from an upload response is written with SeqNo 2.
    ''' </summary>
    Private Function fillOutSublTable(ByVal response As Audatex.submitSubletsResponse) As Byte
        Dim Res As Byte = 0
        If response.sublets IsNot Nothing Then
            For Each subl In response.sublets
                getSubl(subl, _qNo, 1)
            Next
            Res = 1
        End If

        Return Res
    End Function
    ''' <summary>
    ''' The connection is returned already open; the caller owns it and closes it with Using. The
    ''' path is quoted in the connection string so spaces in it are kept.
    ''' </summary>
    Private Function getOpenConnection(ByVal dbloc) As OleDb.OleDbConnection
        Dim con As New OleDb.OleDbConnection
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & """" _
                                 & dbloc & """;"
        con.Open()
        Return con
    End Function
    ''' <summary>
    ''' The labour type maps through inLbtType, so unknown types are stored as LAMS. Hours, amount
    ''' and rate go into the SQL text; the company code and descriptions are bound.
    ''' </summary>
    Private Sub getLbr(ByVal lbr As Audatex.Labour, ByVal Qid As Integer, ByVal SeqNo As Integer)
        Dim itt = inLbtType(lbr.labourType)
        Dim longDec = ""
        ' The trim runs before the length test, so surrounding spaces neither count toward the 80
        ' characters nor reach the database.
        lbr.labourDescription = lbr.labourDescription.Trim
        ' Only text longer than 80 characters is copied to LongDescription. Example: a
        ' 95-character description stores its first 80 in Description and all 95 in
        ' LongDescription; a 60-character one leaves LongDescription empty.
        If Len(lbr.labourDescription) > 80 Then
            longDec = lbr.labourDescription
        End If
        ' SeqNo + 1 is computed before concatenation because + binds tighter than &; SeqNo 0 is
        ' written as 1.
        Dim sql As String = "Insert Into QuoteDetails " &
                            " (CompCode,QuoteNo,SeqNo,AudaLine,AudaType,HoursQuoted,DollarsQuoted,PricePUnit,ItemType,Description,LongDescription,PartLine,PartNumber)" &
                            " values (?," & Qid & "," & SeqNo + 1 & "," & lbr.quoteLineNumber & ",'A'," & lbr.labourHours & "," & lbr.labourAmount & "," & lbr.labourRate & ",'" _
                            & itt & "',?,? ,0,'')"

        'assumes part line = false for all labours.
        executeSql(sql, _audadbLoc, _compCode, Left(lbr.labourDescription, 80), longDec)
    End Sub

    ''' <summary>
    ''' Same column layout and 80-character split as getLbr, except the description is not trimmed
    ''' and no part columns are set.
    ''' </summary>
    Private Sub getPaint(ByVal paint As Audatex.Paint, ByVal Qid As Integer, ByVal SeqNo As Integer)
        Dim itt = inPaintType(paint.paintWorkType)
        Dim longDec = ""
        If Len(paint.paintDescription) > 80 Then
            longDec = paint.paintDescription
        End If
        Dim sql As String = "Insert Into QuoteDetails " &
                            " (CompCode,QuoteNo,SeqNo,AudaLine,AudaType,HoursQuoted,DollarsQuoted,PricePUnit,ItemType,Description,LongDescription)" _
                            & " values (?," & Qid & "," & SeqNo + 1 & "," _
                            & paint.quoteLineNumber & ",'A'," _
                            & paint.paintHours & "," & paint.paintAmount & "," _
                            & paint.paintRate & ",'" & itt _
                            & "',?,?)"

        executeSql(sql, _audadbLoc, _compCode, Left(paint.paintDescription, 80), longDec)
    End Sub
    ''' <summary>
    ''' InOut is the quote number. Rate holds the service's markup percentage, HoursQuoted is 1, and
    ''' PartLine is -1, which Access reads as True.
    ''' </summary>
    Private Sub getPart(ByVal part As Audatex.Part, ByVal flag As Byte, ByVal InOut As Integer, ByVal SeqNo As Integer)
        'flag is 0 for AudaNet parts and 1 for Non AudaNet parts
        Dim Pflag As String
        Dim itt = inPartType(part.partType)
        Dim longDec = ""
        If Len(part.partDescription) > 80 Then
            longDec = part.partDescription
        End If
        ' The A or N written here is what loadPartsA and loadPartsN later filter on.
        If flag = 0 Then
            Pflag = "'A'"
        Else
            Pflag = "'N'"
        End If
        ' Both DollarsQuoted and PricePUnit receive partAmount, and the part number is bound as
        ' the third value.
        Dim sql As String = "Insert Into QuoteDetails " &
                            " (CompCode,QuoteNo,SeqNo,AudaLine,AudaType,HoursQuoted,DollarsQuoted,Rate,ItemType,Description,LongDescription," _
                            & "PartLine,PartNumber,PricePUnit)" _
                            & " values (?," & InOut & "," & SeqNo + 1 & "," _
                            & part.quoteLineNumber & "," _
                            & Pflag & ",1," & part.partAmount & "," _
                            & part.partMarkUpPercentage & ",'" & itt _
                            & "',?,?,-1,?," & part.partAmount & ")"
        executeSql(sql, _audadbLoc, _compCode, Left(part.partDescription, 80), longDec, part.partNumber)
    End Sub
    ''' <summary>
    ''' ItemNo stores the sublet type name and ItemType stores SBDB or SBMS; sendSublets reads these
    ''' two columns back.
    ''' </summary>
    Private Sub getSubl(ByVal subl As Audatex.Sublet, ByVal inOut As Integer, ByVal SeqNo As Integer)
        Dim Pflag As String
        Dim itt = inSublType(subl.subletType)
        ' The type name is cut to 15 characters. Example: "Occupant Safety (SRS)" is stored as
        ' "Occupant Safety".
        If Len(itt) > 15 Then
            itt = Left(itt, 15)
        End If
        Dim longDec = ""
        If Len(subl.subletDescription) > 80 Then
            longDec = subl.subletDescription
        End If
        ' EXT becomes SBDB and every other management flag SBMS, matching the item types
        ' loadSublets selects.
        Pflag = inSublFlag(subl.subletManagementFlag)
        Dim sql As String = "Insert Into QuoteDetails " &
                            " (CompCode,QuoteNo,SeqNo,AudaLine,AudaType,ItemNo,HoursQuoted,DollarsQuoted," _
                            & "Rate,ItemType,Description,LongDescription," _
                            & "PartLine,PartNumber,PricePUnit)" _
                            & " values (?," & inOut & "," & SeqNo + 1 & "," & subl.quoteLineNumber _
                            & ",'A','" & itt & "',1," & subl.subletAmount _
                            & ", 0 ,'" & Pflag _
                            & "',?,?,-1,''" _
                            & "," & subl.subletAmount & ")"
        executeSql(sql, _audadbLoc, _compCode, Left(subl.subletDescription, 80), longDec)
    End Sub
    Private Sub getDisc(ByVal disc As Double, ByVal Qid As Integer, ByVal SeqNo As Integer)
        Dim sql As String = "Insert Into QuoteDetails " &
                            " (CompCode,QuoteNo, SeqNo,AudaLine,HoursQuoted,DollarsQuoted,PricePUnit,ItemType,Description)" _
                            & " values (?," & Qid & "," & SeqNo + 1 & "," & 100000 & "," _
                            & 1 & "," & disc & "," & disc _
                            & ",'DS','DISCOUNT')"
        executeSql(sql, _audadbLoc, _compCode)
    End Sub

#End Region

#Region "Send Audatex XML file section"

    ''' <summary>
    ''' Builds one service part per row. Quantity is always 1, and any markup is folded into the
    ''' unit price instead of being sent as a markup field.
    ''' </summary>
    Private Function sendParts(ByVal table As DataTable) As Audatex.Part()

        Dim Parts As New List(Of Audatex.Part)
        Dim partLine As Integer
        For Each row As DataRow In table.Rows
            Dim pa As New Audatex.Part
            With pa
                ' A null or zero Audaline leaves quoteLineNumber unset. The matching Specified
                ' flag then tells the XML serializer to omit the element, marking the line as new
                ' to the service.
                If row.IsNull("Audaline") OrElse CInt(row.Item("Audaline")) = 0 Then
                    partLine = 0
                Else
                    .quoteLineNumber = row.Item("Audaline")
                    partLine = row.Item("Audaline")
                End If
                ' partLine is reassigned on every row, so a value from an earlier row never
                ' carries over.
                .quoteLineNumberSpecified = partLine > 0
                .partType = outPartType(row.Item("ItemType"))
                .partTypeSpecified = True
                .partAmount = row.Item("DollarsQuoted")
                .partAmountSpecified = True
                .partDescription = row.Item("Description")
                If row.IsNull("PartNumber") Then
                    .partNumber = ""
                Else
                    .partNumber = row.Item("PartNumber")
                End If
                .partQuantity = 1
                .partQuantitySpecified = True
                ' The unit price starts as the amount and is raised only when a non-zero rate is
                ' present.
                .partUnitPrice = row.Item("DollarsQuoted")
                .partUnitPriceSpecified = True
                ' The markup is the rate as a percentage, rounded to cents with halves away from
                ' zero. Example: 99.99 at rate 10 adds 9.999, rounded to 10.00, for a unit price
                ' of 109.99. A rate below 0.5 rounds to 0 under CInt and adds nothing.
                If Not row.IsNull("Rate") AndAlso CInt(row.Item("Rate")) <> 0 Then
                    .partUnitPrice = row.Item("DollarsQuoted") + Math.Round(((row.Item("DollarsQuoted") * row.Item("Rate")) / 100), 2, MidpointRounding.AwayFromZero)
                Else
                    .partMarkUpAmountSpecified = False
                End If
                ' Both markup fields stay unspecified, so neither is serialized, whichever branch
                ' ran.
                .partMarkUpPercentageSpecified = False
                .partMarkUpAmountSpecified = False
            End With
            Parts.Add(pa)
        Next
        Return Parts.ToArray
    End Function

    ''' <summary>
    ''' Line numbers follow the same null-or-zero rule as sendParts. Item types map through
    ''' outLbtType, so anything unknown is sent as OTH.
    ''' </summary>
    Private Function sendLabours(ByVal table As DataTable) As Audatex.Labour()
        Dim Parts As New List(Of Audatex.Labour)
        Dim partLine As Integer
        For Each row As DataRow In table.Rows
            Dim pa As New Audatex.Labour
            With pa
                If row.IsNull("Audaline") OrElse CInt(row.Item("Audaline")) = 0 Then
                    partLine = 0
                Else
                    .quoteLineNumber = row.Item("Audaline")
                    partLine = row.Item("Audaline")
                End If
                .quoteLineNumberSpecified = partLine > 0
                .labourGroupSpecified = False
                .labourType = outLbtType(row.Item("Itemtype"))
                .labourTypeSpecified = True
                .labourDescription = row.Item("Description")
                .labourAmount = row.Item("DollarsQuoted")
                .labourAmountSpecified = True
                ' The value 2 is replaced two lines below; the hours sent are the summed
                ' HoursQuoted.
                .labourHours = 2
                .labourHoursSpecified = True
                .labourHours = row.Item("HoursQuoted")
            End With
            Parts.Add(pa)
        Next
        Return Parts.ToArray
    End Function

    ''' <summary>
    ''' Paints carry the summed hours and amount; the paint group is left unspecified.
    ''' </summary>
    Private Function sendPaints(ByVal table As DataTable) As Audatex.Paint()

        Dim Pts As New List(Of Audatex.Paint)
        Dim partLine As Integer
        For Each row As DataRow In table.Rows
            Dim pa As New Audatex.Paint
            With pa
                If row.IsNull("Audaline") OrElse CInt(row.Item("Audaline")) = 0 Then
                    partLine = 0
                Else
                    .quoteLineNumber = row.Item("Audaline")
                    partLine = row.Item("Audaline")
                End If
                .quoteLineNumberSpecified = partLine > 0

                .paintGroupSpecified = False
                ' PTM is the only item type sent as PAINM, mirroring inPaintType, which stores
                ' PAINM as PTM and everything else as S1.
                If row.Item("Itemtype") = "PTM" Then
                    .paintWorkType = Audatex.PaintWorkType.PAINM
                Else
                    .paintWorkType = Audatex.PaintWorkType.PAIN
                End If
                .paintWorkTypeSpecified = True
                .paintDescription = row.Item("Description")
                .paintAmount = row.Item("DollarsQuoted")
                .paintAmountSpecified = True
                .paintHours = row.Item("HoursQuoted")
                .paintHoursSpecified = True
            End With
            Pts.Add(pa)
        Next
        Return Pts.ToArray
    End Function

    ''' <summary>
    ''' Each row becomes one sublet. ItemNo supplies the type name and ItemType the management flag,
    ''' both as getSubl stored them.
    ''' </summary>
    Private Function sendSublets(ByVal table As DataTable) As Audatex.Sublet()
        Dim Subls As New List(Of Audatex.Sublet)
        Dim partLine As Integer
        For Each row As DataRow In table.Rows
            Dim subl As New Audatex.Sublet
            With subl
                If row.IsNull("Audaline") OrElse CInt(row.Item("Audaline")) = 0 Then
                    partLine = 0
                Else
                    .quoteLineNumber = row.Item("Audaline")
                    partLine = row.Item("Audaline")
                End If
                .quoteLineNumberSpecified = partLine > 0

                .subletAmount = CDbl(row.Item("DollarsQuoted"))
                .subletAmountSpecified = True
                .subletDescription = row.Item("Description")
                ' A null ItemNo is mapped from the empty string, which outSublType turns into OTH.
                If row.IsNull("ItemNo") Then
                    .subletType = outSublType("")
                Else
                    .subletType = outSublType(row.Item("ItemNo"))
                End If
                'actual type to smaller list
                .subletTypeSpecified = True
                ' SBDB is sent as EXT and anything else as INT.
                .subletManagementFlag = outSublFlag(row.Item("ItemType"))
                .subletManagementFlagSpecified = True
                ' Every sublet is sent with the same fixed repairer text.
                .subletRepairer = "Rep Name"
            End With
            Subls.Add(subl)
        Next
        Return Subls.ToArray
    End Function

    ''' <summary>
    ''' Inverse of inSublFlag: SBDB maps to EXT and every other item type to INT.
    ''' </summary>
    Private Function outSublFlag(ByVal it As String) As Audatex.SubletManagement
        Dim fl As Audatex.SubletManagement
        If it = "SBDB" Then
            fl = Audatex.SubletManagement.EXT
        Else
            fl = Audatex.SubletManagement.INT
        End If
        Return fl
    End Function

    ''' <summary>
    ''' EXT maps to SBDB and anything else to SBMS, so a round trip through both functions keeps the
    ''' flag.
    ''' </summary>
    Private Function inSublFlag(ByVal it As Audatex.SubletManagement) As String
        Dim fl As String
        If it = Audatex.SubletManagement.EXT Then
            fl = "SBDB"
        Else
            fl = "SBMS"
        End If
        Return fl
    End Function

    ''' <summary>
    ''' SBItem is compared late-bound against each name. An empty name, "Others" and any unlisted
    ''' name all become OTH. Several names share a value, for example "Computer" and "Computer /
    ''' SCAN" both give CPTR.
    ''' </summary>
    Private Function outSublType(ByVal SBItem As Object) As Audatex.SubletType
        Dim Stype As Audatex.SubletType
        If SBItem = "" Then
            Stype = Audatex.SubletType.OTH

        ElseIf SBItem = "Alarm" Then
            Stype = Audatex.SubletType.ALRM
        ElseIf SBItem = "Bull Bar" Then
            Stype = Audatex.SubletType.BLBR
        ElseIf SBItem = "Bumper Bar" Then
            Stype = Audatex.SubletType.BUMP
        ElseIf SBItem = "Computer" Then
            Stype = Audatex.SubletType.CPTR
        ElseIf SBItem = "Decals" Then
            Stype = Audatex.SubletType.DCLS
        ElseIf SBItem = "Differential" Then
            Stype = Audatex.SubletType.DIFF
        ElseIf SBItem = "Electrics" Then
            Stype = Audatex.SubletType.ELTR
        ElseIf SBItem = "Engine" Then
            Stype = Audatex.SubletType.ENGN
        ElseIf SBItem = "Exhaust" Then
            Stype = Audatex.SubletType.EXHS
        ElseIf SBItem = "Fuel Tank" Then
            Stype = Audatex.SubletType.FLTK
        ElseIf SBItem = "Head Lamp" Then
            Stype = Audatex.SubletType.HLMP
        ElseIf SBItem = "LPG" Then
            Stype = Audatex.SubletType.LPG
        ElseIf SBItem = "Mechanical" Then
            Stype = Audatex.SubletType.MECH
        ElseIf SBItem = "Car Phone" Then
            Stype = Audatex.SubletType.PHNE
        ElseIf SBItem = "Paint Protect" Then
            Stype = Audatex.SubletType.PNTP
        ElseIf SBItem = "Radiator" Then
            Stype = Audatex.SubletType.RADI
        ElseIf SBItem = "Receiver Dryer" Then
            Stype = Audatex.SubletType.RCDR
        ElseIf SBItem = "Rust Proofing" Then
            Stype = Audatex.SubletType.RSTP
        ElseIf SBItem = "Soft Top" Then
            Stype = Audatex.SubletType.SFTP
        ElseIf SBItem = "Sign Writing" Then
            Stype = Audatex.SubletType.SGNW
        ElseIf SBItem = "Sound System" Then
            Stype = Audatex.SubletType.SSYS
        ElseIf SBItem = "Suspension" Then
            Stype = Audatex.SubletType.SUSP
        ElseIf SBItem = "Tow Bar" Then
            Stype = Audatex.SubletType.TOWB
        ElseIf SBItem = "Interior Trim" Then
            Stype = Audatex.SubletType.TRIM
        ElseIf SBItem = "Transmission" Then
            Stype = Audatex.SubletType.TRNS
        ElseIf SBItem = "Tyre" Then
            Stype = Audatex.SubletType.TYRE
        ElseIf SBItem = "Wheels" Then
            Stype = Audatex.SubletType.WHEL
        ElseIf SBItem = "Wheel Alignment" Then
            Stype = Audatex.SubletType.WLGN
        ElseIf SBItem = "Others" Then
            Stype = Audatex.SubletType.OTH
        ElseIf SBItem = "Chassis" Then
            ' The names from here on are longer list entries. inSublType maps CPTR, HLMP and MECH
            ' back to the first, shorter names, so those round trips come back as "Computer",
            ' "Head Lamp" and "Mechanical".
            Stype = Audatex.SubletType.CHASSIS
        ElseIf SBItem = "Computer / SCAN" Then
            Stype = Audatex.SubletType.CPTR
        ElseIf SBItem = "Condenser" Then
            Stype = Audatex.SubletType.CONDENSER
        ElseIf SBItem = "Cooling (Multiple)" Then
            Stype = Audatex.SubletType.COOLING
        ElseIf SBItem = "Data Dot" Then
            Stype = Audatex.SubletType.DATADOT
        ElseIf SBItem = "DVD" Then
            Stype = Audatex.SubletType.DVD
        ElseIf SBItem = "Fuel Contamination" Then
            Stype = Audatex.SubletType.FUELCONTAMINATION
        ElseIf SBItem = "Head Lamps / Driving Lights" Then
            Stype = Audatex.SubletType.HLMP
        ElseIf SBItem = "Keys / Locks" Then
            Stype = Audatex.SubletType.KEYSLOCKS
        ElseIf SBItem = "Mech (Multiple)" Then
            Stype = Audatex.SubletType.MECH
        ElseIf SBItem = "Mechanical Report" Then
            Stype = Audatex.SubletType.MECHANICALREPORT
        ElseIf SBItem = "Motor Glass" Then
            Stype = Audatex.SubletType.MOTORGLASS
        ElseIf SBItem = "Occupant Safety (SRS)" Then
            Stype = Audatex.SubletType.OCCUPANTSAFETY
        ElseIf SBItem = "Panel Work" Then
            Stype = Audatex.SubletType.PANELWORK
        ElseIf SBItem = "PDR" Then
            Stype = Audatex.SubletType.PDR
        ElseIf SBItem = "SAT NAV" Then
            Stype = Audatex.SubletType.SATNAV
        ElseIf SBItem = "Sharps" Then
            Stype = Audatex.SubletType.SHARPS
        ElseIf SBItem = "Sun Roof" Then
            Stype = Audatex.SubletType.SUNROOF
        ElseIf SBItem = "Theft Report" Then
            Stype = Audatex.SubletType.THEFTREPORT
        Else
            Stype = Audatex.SubletType.OTH
        End If
        Return Stype
    End Function
    ''' <summary>
    ''' Unlisted item types fall back to NEW, the same as PA.
    ''' </summary>
    Private Function outPartType(ByVal itemType As String) As Audatex.PartType
        Dim Ptype As Audatex.PartType = Audatex.PartType.NEW
        If itemType = "PA" Then
            Ptype = Audatex.PartType.NEW
        ElseIf itemType = "EX" Then
            Ptype = Audatex.PartType.EXCH
        ElseIf itemType = "SH" Then
            Ptype = Audatex.PartType.RECY
        ElseIf itemType = "AP" Then
            Ptype = Audatex.PartType.ALTN
        ElseIf itemType = "NG" Then
            Ptype = Audatex.PartType.CAFT
        End If
        Return Ptype
    End Function


    ''' <summary>
    ''' OTH and any unlisted labour type become LAMS; outLbtType maps LAMS and anything unknown back
    ''' to OTH.
    ''' </summary>
    Private Function inLbtType(ByVal lbr As Audatex.LabourType) As String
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

    ''' <summary>
    ''' Inverse of inLbtType for the six stored codes; any other text is sent as OTH.
    ''' </summary>
    Private Function outLbtType(ByVal lbr As String) As Audatex.LabourType
        If lbr = "ME" Then
            Return Audatex.LabourType.MECH
        ElseIf lbr = "LAMS" Then
            Return Audatex.LabourType.OTH
        ElseIf lbr = "PL" Then
            Return Audatex.LabourType.PLAS
        ElseIf lbr = "RP" Then
            Return Audatex.LabourType.REPR
        ElseIf lbr = "RI" Then
            Return Audatex.LabourType.RI
        ElseIf lbr = "RR" Then
            Return Audatex.LabourType.RR
        Else
            Return Audatex.LabourType.OTH
        End If
    End Function
    ''' <summary>
    ''' Only PAINM is stored as PTM; PAIN and any other work type become S1.
    ''' </summary>
    Private Function inPaintType(ByVal pnt As Audatex.PaintWorkType) As String
        Dim res As String = "S1"
        If pnt = Audatex.PaintWorkType.PAIN Then
            res = "S1"
        ElseIf pnt = Audatex.PaintWorkType.PAINM Then
            res = "PTM"
        End If
        Return res
    End Function

    ''' <summary>
    ''' The default is "Others", so enum values without a branch come back as that name.
    ''' </summary>
    Private Function inSublType(ByVal sbl As Audatex.SubletType) As String
        Dim res As String = "Others"
        If sbl = Audatex.SubletType.ALRM Then
            res = "Alarm"
        ElseIf sbl = Audatex.SubletType.BLBR Then
            res = "Bull Bar"
        ElseIf sbl = Audatex.SubletType.OTH Then
            res = "Others"
        ElseIf sbl = Audatex.SubletType.BUMP Then
            res = "Bumper Bar"
        ElseIf sbl = Audatex.SubletType.CPTR Then
            res = "Computer"
        ElseIf sbl = Audatex.SubletType.DCLS Then
            res = "Decals"
        ElseIf sbl = Audatex.SubletType.DIFF Then
            res = "Differential"
        ElseIf sbl = Audatex.SubletType.ELTR Then
            res = "Electrics"
        ElseIf sbl = Audatex.SubletType.ENGN Then
            res = "Engine"
        ElseIf sbl = Audatex.SubletType.EXHS Then
            res = "Exhaust"
        ElseIf sbl = Audatex.SubletType.FLTK Then
            res = "Fuel Tank"
        ElseIf sbl = Audatex.SubletType.HLMP Then
            res = "Head Lamp"
        ElseIf sbl = Audatex.SubletType.LPG Then
            res = "LPG"
        ElseIf sbl = Audatex.SubletType.MECH Then
            res = "Mechanical"
        ElseIf sbl = Audatex.SubletType.PHNE Then
            res = "Car Phone"
        ElseIf sbl = Audatex.SubletType.PNTP Then
            res = "Paint Protect"
        ElseIf sbl = Audatex.SubletType.RADI Then
            res = "Radiator"
        ElseIf sbl = Audatex.SubletType.RCDR Then
            res = "Receiver Dryer"
        ElseIf sbl = Audatex.SubletType.RSTP Then
            res = "Rust Proofing"
        ElseIf sbl = Audatex.SubletType.SFTP Then
            res = "Soft Top"
        ElseIf sbl = Audatex.SubletType.SGNW Then
            res = "Sign Writing"
        ElseIf sbl = Audatex.SubletType.SSYS Then
            res = "Sound System"
        ElseIf sbl = Audatex.SubletType.SUSP Then
            res = "Suspension"
        ElseIf sbl = Audatex.SubletType.TOWB Then
            res = "Tow Bar"
        ElseIf sbl = Audatex.SubletType.TRIM Then
            res = "Interior Trim"
        ElseIf sbl = Audatex.SubletType.TRNS Then
            res = "Transmission"
        ElseIf sbl = Audatex.SubletType.TYRE Then
            res = "Tyre"
        ElseIf sbl = Audatex.SubletType.WHEL Then
            res = "Wheels"
        ElseIf sbl = Audatex.SubletType.WLGN Then
            res = "Wheel Alignment"
        ElseIf sbl = Audatex.SubletType.CHASSIS Then
            res = "Chassis"
        ElseIf sbl = Audatex.SubletType.CONDENSER Then
            res = "Condenser"
        ElseIf sbl = Audatex.SubletType.COOLING Then
            res = "Cooling (Multiple)"
        ElseIf sbl = Audatex.SubletType.DATADOT Then
            res = "Data Dot"
        ElseIf sbl = Audatex.SubletType.DVD Then
            res = "DVD"
        ElseIf sbl = Audatex.SubletType.FUELCONTAMINATION Then
            res = "Fuel Contamination"
        ElseIf sbl = Audatex.SubletType.KEYSLOCKS Then
            res = "Keys / Locks"
        ElseIf sbl = Audatex.SubletType.MECHANICALREPORT Then
            res = "Mechanical Report"
        ElseIf sbl = Audatex.SubletType.MOTORGLASS Then
            res = "Motor Glass"
        ElseIf sbl = Audatex.SubletType.OCCUPANTSAFETY Then
            res = "Occupant Safety (SRS)"
        ElseIf sbl = Audatex.SubletType.PANELWORK Then
            res = "Panel Work"
        ElseIf sbl = Audatex.SubletType.PDR Then
            res = "PDR"
        ElseIf sbl = Audatex.SubletType.SATNAV Then
            res = "SAT NAV"
        ElseIf sbl = Audatex.SubletType.SHARPS Then
            res = "Sharps"
        ElseIf sbl = Audatex.SubletType.SUNROOF Then
            res = "Sun Roof"
        ElseIf sbl = Audatex.SubletType.THEFTREPORT Then
            res = "Theft Report"
        End If
        Return res
    End Function

    ''' <summary>
    ''' Several service types collapse onto one code: ALTN and PAR become AP, and AFT, AFTA and CAFT
    ''' become NG. Uploading then sends AP as ALTN and NG as CAFT; anything unlisted is stored as
    ''' PA.
    ''' </summary>
    Private Function inPartType(ByVal prt As Audatex.PartType) As String
        Dim res As String = "PA"
        If prt = Audatex.PartType.NEW Then
            res = "PA"
        ElseIf prt = Audatex.PartType.ALTN Then
            res = "AP"
        ElseIf prt = Audatex.PartType.PAR Then
            res = "AP"
        ElseIf prt = Audatex.PartType.AFT Then
            res = "NG"
        ElseIf prt = Audatex.PartType.EXCH Then
            res = "EX"
        ElseIf prt = Audatex.PartType.RECY Then
            res = "SH"
        ElseIf prt = Audatex.PartType.AFTA Then
            res = "NG"
        ElseIf prt = Audatex.PartType.CAFT Then
            res = "NG"

        End If
        Return res
    End Function
#End Region

#Region "Log xml in and out"
    Private Shared Function logSerializer(ByVal t As Type) As System.Xml.Serialization.XmlSerializer
        'requests are logged without the password
        SyncLock _logSerializers
            Dim x As System.Xml.Serialization.XmlSerializer = Nothing
            ' A serializer is built once per request type. The override hides the password member
            ' of Credential wherever that class appears in the serialized graph.
            If Not _logSerializers.TryGetValue(t, x) Then
                Dim [overrides] As New System.Xml.Serialization.XmlAttributeOverrides
                [overrides].Add(GetType(Audatex.Credential), "password", New System.Xml.Serialization.XmlAttributes With {.XmlIgnore = True})
                x = New System.Xml.Serialization.XmlSerializer(t, [overrides])
                _logSerializers.Add(t, x)
            End If
            Return x
        End SyncLock
    End Function

    ''' <summary>
    ''' Direction 2 makes doFileName reuse the cached outgoing file name. StreamWriter without
    ''' append overwrites that file, and any failure is swallowed so logging never stops the upload.
    ''' </summary>
    Private Sub logAudaPartsOut(ByVal Req As Audatex.submitPartsRequest, ByVal Qno As Integer)
        Dim writer As StreamWriter
        Try
            Dim FileName = doFileName(Qno, 2, "Parts", False)
            writer = New StreamWriter(FileName)
            Dim x2 As System.Xml.Serialization.XmlSerializer = logSerializer(Req.GetType)
            x2.Serialize(writer, Req)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' io picks the direction in doFileName: 2 for requests and 3 for responses. The writer
    ''' appends, so sections sent in one upload accumulate as successive XML documents in one cached
    ''' file.
    ''' </summary>
    Private Sub logAudaxml(ByVal Req As Object, ByVal xmlType As String, ByVal io As Integer)
        Dim writer As StreamWriter
        Try
            Dim FileName = doFileName(_qNo, io, xmlType, False)
            writer = New StreamWriter(FileName, True)
            Dim x2 As System.Xml.Serialization.XmlSerializer = logSerializer(Req.GetType)
            x2.Serialize(writer, Req)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Downloads one attachment by id for the stored request number and version. The version is
    ''' converted to Short, so a non-numeric version throws, and the handler skips the file quietly.
    ''' </summary>
    Private Sub saveAudaFile(ByVal fl As Audatex.Attachment)
        Try
            Dim resp As Audatex.downloadFileResponse
            Dim flRq = New Audatex.downloadFileRequest
            With flRq
                .credential = New Audatex.Credential With {
                  .userId = _uid,
                  .password = _pwd
                }
                .versions = New Audatex.Versions With {
                   .generator = _generator,
                   .version = _version
                    }
                .attachmentId = fl.attachmentId
            End With

            Dim typeList As New List(Of Audatex.ItemsChoiceType2)
            Dim pItems As List(Of Object)
            Dim items As New List(Of Object)
            items.Add(_requestNumber)
            items.Add(CShort(_requestVersionNumber))
            pItems = items
            typeList.Add(Audatex.ItemsChoiceType2.quoteRequestNumber)
            typeList.Add(Audatex.ItemsChoiceType2.quoteRequestVersionNumber)
            flRq.Items = pItems.ToArray
            flRq.ItemsElementName = typeList.ToArray
            Using sv As New Audatex.BMSService
                resp = sv.downloadFile(flRq)
                If resp.serviceResponse.Severity = 0 Then
                    ' The server's file name is stripped of any folder, swapped for a free
                    ' numbered name if taken, and given the service's extension. Example:
                    ' photo.jpeg with extension jpg is written as photo.jpg when no photo.jpeg
                    ' exists in images.
                    Dim fileName = Path.Combine(_imageDir, Path.GetFileName(Path.ChangeExtension(attachmentFileName(Path.GetFileName(resp.attachment.fileName)), resp.attachment.fileExtension)))
                    File.WriteAllBytes(fileName, resp.attachment.attachment)
                End If
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the server's name unless a file of that name already exists in images, where it is
    ''' written; in that case the next numbered name from getHighestName is used.
    ''' </summary>
    Private Function attachmentFileName(ByVal flName) As String
        Dim dirName As String = _imageDir
        Dim di As New IO.DirectoryInfo(dirName)
        Dim oldFiles() As System.IO.FileInfo = di.GetFiles(_qNo.ToString & "_*.jpg")
        Dim nameFiles() As System.IO.FileInfo = di.GetFiles(flName)
        If nameFiles.Length = 0 Then
            Return flName
        Else
            Return getHighestName()
        End If
    End Function
    ''' <summary>
    ''' Scans &lt;quote&gt;_*.jpg in images and returns the next number after the highest. Example:
    ''' for quote 123 with 123_1.jpg and 123_4.jpg it returns 123_5.jpg; with none it returns
    ''' 123_1.jpg.
    ''' </summary>
    Private Function getHighestName()
        Dim dirName As String = _imageDir
        Dim di As New IO.DirectoryInfo(dirName)
        Dim oldFiles() As System.IO.FileInfo = di.GetFiles(_qNo.ToString & "_*.jpg")
        Dim fiName, num As Object
        Dim ind As Integer
        For Each fi As System.IO.FileInfo In oldFiles
            ' The number is the text between the first underscore and the first dot; an empty
            ' piece is skipped.
            fiName = Split(fi.Name, "_")
            If fiName(1) <> "" Then
                num = Split(fiName(1), ".")
                If num(0) <> "" And CInt(num(0)) > ind Then
                    ind = num(0)
                End If
            End If
        Next
        ind += 1
        Return _qNo.ToString & "_" & ind.ToString & ".jpg"
    End Function
    ''' <summary>
    ''' Like logAudaPartsOut, this overwrites the cached outgoing file for the quote, under the Subl
    ''' label.
    ''' </summary>
    Private Sub logAudaSubletOut(ByVal Req As Audatex.submitSubletsRequest, ByVal Qno As Integer)
        Dim writer As StreamWriter
        Try
            Dim FileName = doFileName(Qno, 2, "Subl", False)
            writer = New StreamWriter(FileName)
            Dim x2 As System.Xml.Serialization.XmlSerializer = logSerializer(Req.GetType)
            x2.Serialize(writer, Req)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the cached outgoing file with the labour request; failures are swallowed.
    ''' </summary>
    Private Sub logAudalabour(ByVal Req As Audatex.submitLabourRequest, ByVal Qno As Integer)
        Dim writer As StreamWriter
        Try
            Dim FileName = doFileName(Qno, 2, "Labour", False)
            writer = New StreamWriter(FileName)
            Dim x2 As System.Xml.Serialization.XmlSerializer = logSerializer(Req.GetType)
            x2.Serialize(writer, Req)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the cached outgoing file with the paint request; failures are swallowed.
    ''' </summary>
    Private Sub logAudaPaint(ByVal Req As Audatex.submitPaintRequest, ByVal Qno As Integer)
        Dim writer As StreamWriter
        Try
            Dim FileName = doFileName(Qno, 2, "Paint", False)
            writer = New StreamWriter(FileName)
            Dim x2 As System.Xml.Serialization.XmlSerializer = logSerializer(Req.GetType)
            x2.Serialize(writer, Req)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Responses are serialized with a plain serializer and written to the cached direction-3 file,
    ''' replacing its contents.
    ''' </summary>
    Private Sub logAudaPartsOutIn(ByVal Req As Audatex.submitPartsResponse, ByVal Qno As Integer)
        Dim writer As StreamWriter
        Try
            Dim FileName = doFileName(Qno, 3, "Parts", False)
            writer = New StreamWriter(FileName)
            Dim x2 As New System.Xml.Serialization.XmlSerializer(Req.GetType)
            x2.Serialize(writer, Req)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub logAudaSubletsOutIn(ByVal Req As Audatex.submitSubletsResponse, ByVal Qno As Integer)
        Dim writer As StreamWriter
        Try
            Dim FileName = doFileName(Qno, 3, "Subl", False)
            writer = New StreamWriter(FileName)
            Dim x2 As New System.Xml.Serialization.XmlSerializer(Req.GetType)
            x2.Serialize(writer, Req)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each downloaded quote body gets a new numbered file; the delta flag chooses the _ID or _IO
    ''' prefix in doFileName.
    ''' </summary>
    Private Sub logAudaIn(ByVal Resp As Audatex.QuoteBody, ByVal Qno As Integer, ByVal deltaFlag As Boolean)
        Dim writer As StreamWriter
        Try
            Dim FileName = doFileName(Qno, 1, "Quote", deltaFlag)
            writer = New StreamWriter(FileName)
            Dim x2 As New System.Xml.Serialization.XmlSerializer(Resp.GetType)
            x2.Serialize(writer, Resp)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The commit response is logged as an incoming file named with SubmitQuote, using a new number
    ''' each time.
    ''' </summary>
    Private Function logAudaconf(ByVal Resp As Audatex.submitQuoteResponse, ByVal Qno As Integer)
        Dim FileName As String
        Dim writer As StreamWriter
        Try
            FileName = doFileName(Qno, 1, "SubmitQuote", False)
            writer = New StreamWriter(FileName)
            Dim x2 As New System.Xml.Serialization.XmlSerializer(Resp.GetType)
            x2.Serialize(writer, Resp)
            writer.Close()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Files go in DataPath\AudanetData\&lt;quote&gt;, which is created if missing. The leading
    ''' number is the count of files already there plus one.
    ''' </summary>
    Private Function doFileName(ByVal Qno As Integer, ByVal audaInOut As Integer, ByVal typeOfreq As String, ByVal deltaFlag As Boolean) As String
        'xml in or out of audatex bridge
        Dim FileName As String
        FileName = Path.Combine(EcommsPath.DataPath, "AudanetData")
        FileName = Path.Combine(FileName, Qno.ToString)
        If Not Directory.Exists(FileName) Then
            Directory.CreateDirectory(FileName)
        End If
        ' Every file in the folder counts, whatever its type. Example: with 4 files present, the
        ' first outgoing SendQ log for quote 123 is AudanetData\123\5_OSendQ.xml.
        Dim fileCount As Integer = My.Computer.FileSystem.GetFiles(FileName).Count + 1
        ' Direction 1 always creates a new name; directions 2 and 3 create one only when the cache
        ' is empty, then return it for every later call on this instance, whatever the type text.
        If audaInOut = 1 Then 'incomes
            If Not deltaFlag Then
                FileName = Path.Combine(FileName, fileCount.ToString & "_IO" & typeOfreq & ".xml")
            Else
                FileName = Path.Combine(FileName, fileCount.ToString & "_ID" & typeOfreq & ".xml")
            End If

        ElseIf audaInOut = 2 Then 'outgoing
            ' An unset field is Nothing, which VB's = treats as equal to "", so the first call
            ' creates the name.
            If _reqValdeTiaFileName = "" Then
                FileName = Path.Combine(FileName, fileCount.ToString & "_O" & typeOfreq & ".xml")
                _reqValdeTiaFileName = FileName
            Else
                FileName = _reqValdeTiaFileName
            End If
        Else 'response
            If _respValdeTiaFileName = "" Then
                FileName = Path.Combine(FileName, fileCount.ToString & "_C" & typeOfreq & ".xml")
                _respValdeTiaFileName = FileName
            Else
                FileName = _respValdeTiaFileName
            End If
        End If
        Return FileName
    End Function

#End Region

#Region "save to xml file and database - audapid,attach, tasks, qHeader"


    ''' <summary>
    ''' The whole response is saved to ValdeTia before any row is written, and a failed save does not
    ''' stop the database update. Returns the last task's business status text. A null taskList
    ''' throws, and its message is returned instead.
    ''' </summary>
    Private Function saveTasks(ByVal taskresponse As Audatex.getTaskListResponse, ByVal filter As String) As Object
        Dim msg As String = String.Empty
        Dim writer As StreamWriter
        Dim FileName As String

        Try
            'save this xml file for record
            FileName = valdeTiaFileName("tasks", "task")
            writer = New StreamWriter(FileName)
            Dim x As New System.Xml.Serialization.XmlSerializer(taskresponse.GetType)
            x.Serialize(writer, taskresponse)
            writer.Close()
        Catch ex As Exception

        End Try


        Try
            ' Tasks are upserted in list order, and msg ends up holding the last task's status; an
            ' empty list returns "".
            For Each task In taskresponse.taskList
                msg = saveIt(task, filter)
            Next

        Catch ex As Exception
            msg = ex.Message
        End Try
        Return msg
    End Function

    ''' <summary>
    ''' Inserts or updates one Tasks row keyed by taskId and marks it with Source 'Y'.
    ''' claimStatusVersion and creationDate are concatenated into the SQL text; the other values are
    ''' bound.
    ''' </summary>
    Private Function saveIt(ByVal task As Audatex.Task, ByVal filter As String) As String
        Dim msg = ""
        Dim message As String = ""
        Dim values() As Object

        ' An existing row is updated in place, so downloading the same task twice never creates a
        ' duplicate row.
        If taskExist(task.taskId) Then
            msg = "Update Tasks  " &
                "Set taskId= ?, " &
                "caseId = ?, " &
                "claimNumber = ?, " &
                "displayName = ?, " &
                "foreignCaseId = ?, " &
                "claimStatusVersion = '" & task.claimStatusVersion & "', " &
                "taskStatus= ?, " &
                "businessStatusKind =?, " &
                "businessStatusText=?, " &
                "creationDate='" & task.creationDate & "', " &
                "Source='Y' " &
                "where taskId = ? "
            ' Nine values for nine ? marks: eight in SET, and taskId again for WHERE.
            values = {task.taskId, task.caseId, task.claimNumber, task.displayName, task.foreignCaseId,
                      task.taskStatus, task.businessStatusKind, task.businessStatusText, task.taskId}
        Else

            ' In the insert, claimStatusVersion goes in unquoted, while the update wraps it in
            ' quotes.
            msg = "Insert Into tasks " &
                "(taskId, caseId, claimNumber, displayName, foreignCaseId, claimStatusVersion, taskStatus, businessStatusKind, businessStatusText, creationDate," &
                  " Source) " &
                "values (?, ?, " _
                      & "?," &
                     "?, ?, " & task.claimStatusVersion & ", ?, ?, ?, '" & task.creationDate & "', " _
                      & "'Y' " &
                 ")"
            values = {task.taskId, task.caseId, task.claimNumber, task.displayName, task.foreignCaseId,
                      task.taskStatus, task.businessStatusKind, task.businessStatusText}
        End If

        ' The status text is returned whichever branch ran; an exception from executeSql goes up
        ' to saveTasks.
        message = task.businessStatusText
        executeSql(msg, _audadbLoc, values)

        Return message
    End Function

    ''' <summary>
    ''' The result starts as Nothing and becomes True only when a row is found. Nothing reads as
    ''' False in the caller's If, and so does an exception, which leads to an insert.
    ''' </summary>
    Private Function taskExist(ByVal taskId As String)
        Dim result
        Try
            Dim sql As String = "Select * from tasks where taskid =?"
            Dim audaHeadTable As DataTable = getAccessTable(sql, _audadbLoc, taskId)
            If audaHeadTable.Rows.Count <> 0 Then
                result = True
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function


    ''' <summary>
    ''' The customer name is the company name when present, else "first last". An existing
    ''' QuoteHeader row is found by claim id and display id, and the update matches it, and the
    ''' address of the quote it holds, by the same ids. Vehicle make and model are cut to 15
    ''' characters.
    ''' </summary>
    Private Sub processClaim(ByVal qclaim As Audatex.Claim, ByVal vehresponse As Audatex.Vehicle, ByVal claimId As String, ByVal dispId As String, ByVal CompCode As String, ByVal QuoteNo As Integer)
        Dim q_FirstName As String = ""
        ' A company name wins outright. Example: with no company, first name A and last name B
        ' give "A B"; only a first name gives "A " with a trailing space.
        If qclaim.mainContact.companyName IsNot Nothing Then
            q_FirstName = qclaim.mainContact.companyName
        Else
            If qclaim.mainContact.firstName IsNot Nothing Then q_FirstName = qclaim.mainContact.firstName & " "
            If qclaim.mainContact.lastName IsNot Nothing Then q_FirstName = q_FirstName & qclaim.mainContact.lastName
        End If

        Dim contSQL As String = ""
        Dim adSQl As String = ""
        Dim contValues() As Object
        Dim adValues() As Object
        ' The same ids decide between an insert and an update of both the header and the address
        ' row.
        If claimExist(claimId, dispId) Then
            contSQL = "update quoteheader set " &
                      "CompCode =?," &
                      "QuoteNo=" & QuoteNo & ", " &
                      "CustName=?," &
                      "InsCoCode=?," &
                      "ClaimNo=?," &
                      "VehMake=?," &
                      "VehModel=?," &
                      "VehColour=?," &
                      "Rego=?," &
                      "ChassisNo=?," &
                      "Odometr='" & vehresponse.odometer.ToString & "'," &
                      "InsuranceExcess=" & qclaim.totalExcessAmount & "," &
                      "DateAssessed=" & If(qclaim.bookingAppointmentDateTime.ToString IsNot Nothing, "#" & qclaim.bookingAppointmentDateTime & "#", "") & "," &
                      "ClaimId=?," &
                       "DisplayId=?" &
                      " where ClaimId =? and DisplayId=?"
            ' The order must match the ? marks; the ids appear twice, once in SET and once in
            ' WHERE.
            contValues = {CompCode, q_FirstName, findInsCoCode(qclaim.workProvider),
                          If(qclaim.claimNumber IsNot Nothing, qclaim.claimNumber, ""),
                          If(vehresponse.make IsNot Nothing, Left(vehresponse.make, 15), ""),
                          If(vehresponse.model IsNot Nothing, Left(vehresponse.model, 15), ""),
                          If(vehresponse.color IsNot Nothing, vehresponse.color, ""),
                          If(vehresponse.registration IsNot Nothing, vehresponse.registration, ""),
                          If(vehresponse.vin IsNot Nothing, vehresponse.vin, ""),
                          claimId, dispId, claimId, dispId}

            ' The address update matches rows whose company and quote equal those of a header with
            ' these ids, and resets QuoteNo and AddrType on them.
            adSQl = "Update Address set " &
                    "CompCode =?," &
                    "QuoteNo=" & QuoteNo & "," &
                    "PhoneNo1=?," &
                    "MobPhoneNo=?," &
                    "Email=?," &
                    "AddrType='QUOTE'" &
                    " where exists (select * from QuoteHeader where ClaimId =? and DisplayId=?" &
                    " and QuoteHeader.CompCode = Address.CompCode and QuoteHeader.QuoteNo = Address.QuoteNo)"
            adValues = {CompCode,
                        If(qclaim.mainContact.phone IsNot Nothing, qclaim.mainContact.phone, ""),
                        If(qclaim.mainContact.mobile IsNot Nothing, qclaim.mainContact.mobile, ""),
                        If(qclaim.mainContact.email IsNot Nothing, qclaim.mainContact.email, ""),
                        claimId, dispId}
        Else
            contSQL = "Insert into QuoteHeader (CompCode, QuoteNo, CustName, InsCoCode, ClaimNo, VehMake, VehModel, VehColour, Rego, ChassisNo, Odometr, " &
                      "InsuranceExcess, DateAssessed, ClaimId, DisplayId)" &
                      " values (?," & QuoteNo & ",?,?,?,?," _
                                           & "?,?," _
                                           & "?,?,'"
            contSQL = contSQL & vehresponse.odometer.ToString & "'," &
                                            qclaim.totalExcessAmount & "," & If(qclaim.bookingAppointmentDateTime.ToString IsNot Nothing, "#" & qclaim.bookingAppointmentDateTime & "#", "") & ",?,?)"
            contValues = {CompCode, q_FirstName, findInsCoCode(qclaim.workProvider),
                          If(qclaim.claimNumber IsNot Nothing, qclaim.claimNumber, ""),
                          If(vehresponse.make IsNot Nothing, Left(vehresponse.make, 15), ""),
                          If(vehresponse.model IsNot Nothing, Left(vehresponse.model, 15), ""),
                          If(vehresponse.color IsNot Nothing, vehresponse.color, ""),
                          If(vehresponse.registration IsNot Nothing, vehresponse.registration, ""),
                          If(vehresponse.vin IsNot Nothing, vehresponse.vin, ""),
                          claimId, dispId}

            adSQl = "Insert into Address (CompCode, QuoteNo, PhoneNo1, MobPhoneNo,Email, AddrType) values" _
                & " (?," & QuoteNo & ",?,?,?,'QUOTE')"
            adValues = {CompCode,
                        If(qclaim.mainContact.phone IsNot Nothing, qclaim.mainContact.phone, ""),
                        If(qclaim.mainContact.mobile IsNot Nothing, qclaim.mainContact.mobile, ""),
                        If(qclaim.mainContact.email IsNot Nothing, qclaim.mainContact.email, "")}
        End If
        ' The header and address writes are separate statements with no transaction, so a failure
        ' in the second leaves the first in place. The address goes first, while the header still
        ' holds the quote it was stored under. The claim XML is saved afterwards as
        ' ValdeTia\C_<n>.xml.
        executeSql(adSQl, _audadbLoc, adValues)
        executeSql(contSQL, _audadbLoc, contValues)
        Try
            Dim FileName As String
            Dim writer As StreamWriter
            ' The claim is saved as ValdeTia\C_<n>.xml. Like processVeh's file, a save failure is
            ' swallowed after the rows are already written.
            FileName = valdeTiaFileName(QuoteNo.ToString, "C")
            writer = New StreamWriter(FileName)
            Dim x As New System.Xml.Serialization.XmlSerializer(qclaim.GetType)
            x.Serialize(writer, qclaim)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' qNum receives the Integer quote number converted to text; the vehicle is saved as
    ''' ValdeTia\V_&lt;n&gt;.xml.
    ''' </summary>
    Private Sub processVeh(ByVal qveh As Audatex.Vehicle, ByVal qNum As String)
        Try
            Dim FileName As String
            Dim writer As StreamWriter
            FileName = valdeTiaFileName(qNum, "V")
            writer = New StreamWriter(FileName)
            Dim x As New System.Xml.Serialization.XmlSerializer(qveh.GetType)
            x.Serialize(writer, qveh)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The insurer code is the first five characters of the work provider. Example: ABCDEFG gives
    ''' ABCDE, and Nothing gives "".
    ''' </summary>
    Private Function findInsCoCode(ByVal prov As String) As String
        Dim incCode As String = ""
        If prov IsNot Nothing Then
            If prov.Length > 5 Then
                incCode = Left(prov, 5)
            Else
                incCode = prov
            End If
        End If
        Return incCode
    End Function

    ''' <summary>
    ''' An exception is treated as no match, which sends processClaim down the insert path.
    ''' </summary>
    Private Function claimExist(ByVal claimId As String, ByVal dispId As String)
        Dim result As Object = False
        Try
            Dim sql As String = "Select * from QuoteHeader where claimid =? and displayId=?"
            Dim audaHeadTable As DataTable = getAccessTable(sql, _audadbLoc, claimId, dispId)
            If audaHeadTable.Rows.Count <> 0 Then
                result = True
            End If
        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' claimref is not used in the name. Files go to ValdeTia as &lt;s&gt;_&lt;n&gt;.xml, where n is the
    ''' number of files already there plus one. Example: with 7 files present, a vehicle log becomes
    ''' V_8.xml.
    ''' </summary>
    Private Function valdeTiaFileName(ByVal claimref As String, ByVal s As String) As String
        Dim FileName As String
        FileName = Path.Combine(EcommsPath.DataPath, "ValdeTia")
        If Not Directory.Exists(FileName) Then
            Directory.CreateDirectory(FileName)
        End If
        Dim fileCount As Integer = My.Computer.FileSystem.GetFiles(FileName).Count + 1
        FileName = Path.Combine(FileName, s & "_" & fileCount.ToString & ".xml")

        Return FileName

    End Function
#End Region

#Region "Update methods"

    ''' <summary>
    ''' DownloadQuote passes the request number and version here as claim number and display name.
    ''' Every matching Tasks row gets the calculation id and an update time.
    ''' </summary>
    Private Sub logValdeTiaCalcId(ByVal calcNo, ByVal claimId, ByVal dispId)
        ' The timestamp is formatted month first with the invariant culture, which is the order
        ' Access expects inside # date literals, whatever the machine's regional settings.
        Dim sqlAsgntUpdt As String = "Update Tasks  set calculationId=?, " _
                             & "Updated=#" & Now.ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "# " _
                             & "where claimNumber= ? and displayName =?"
        executeSql(sqlAsgntUpdt, _audadbLoc, calcNo, claimId, dispId)
    End Sub

    ''' <summary>
    ''' Returns "=" when any task row with these ids holds this calculation id, otherwise "". Errors
    ''' also give "", so the download goes ahead.
    ''' </summary>
    Private Function checkValdeTiaCalcId(ByVal calcNo, ByVal claimId, ByVal dispId)
        Dim result = ""
        Try
            Dim sql As String = "Select * from tasks where claimNumber =? and displayName=?"
            Dim tasksTable As DataTable = getAccessTable(sql, _audadbLoc, claimId, dispId)
            If Not tasksTable.Rows.Count = 0 Then

                For Each row In tasksTable.Rows
                    ' Null calculation ids are skipped; the rest are compared late-bound against
                    ' calcNo.
                    If Not row.IsNull("calculationid") AndAlso row("calculationid") = calcNo Then
                        result = "="
                    End If
                Next
            End If

        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function
#End Region

#Region "xml request/response external to ecomms"


    ''' <summary>
    ''' valdetiaType above 0 identifies the quote by claim number and display name as strings. Type 0
    ''' uses the request number plus the version as a Short. downloadDelta and calculation come from
    ''' the fields DownloadQuote may have just changed. Returns Nothing when the call throws.
    ''' </summary>
    Private Function getQuoteData() As Audatex.downloadQuoteResponse
        Dim qResp As Audatex.downloadQuoteResponse
        Try
            Dim req As New Audatex.downloadQuoteRequest
            With req
                .credential = New Audatex.Credential With {
                  .userId = _uid,
                  .password = _pwd
                }
                .versions = New Audatex.Versions With {
                   .generator = _generator,
                   .version = _version
                }
                ' The nullable fields are assigned as they stand; DownloadQuote sets both from the
                ' task status before this runs.
                .downloadDelta = _deltaFlag
                .calculation = _calcStage
            End With
            Dim typeList As New List(Of Audatex.ItemsChoiceType2)
            If _valdetiaType > 0 Then
                Dim pItems As List(Of Object)
                Dim items As New List(Of Object)
                items.Add(_requestNumber)
                items.Add(_requestVersionNumber)
                pItems = items
                typeList.Add(Audatex.ItemsChoiceType2.claimNumber)
                typeList.Add(Audatex.ItemsChoiceType2.displayName)
                req.Items = pItems.ToArray
                req.ItemsElementName = typeList.ToArray
            Else

                Dim pItems As List(Of Object)
                Dim items As New List(Of Object)
                items.Add(_requestNumber)
                ' CShort throws for a non-numeric version; the handler then returns Nothing and
                ' DownloadQuote reports the resulting exception text.
                items.Add(CShort(_requestVersionNumber))
                pItems = items
                typeList.Add(Audatex.ItemsChoiceType2.quoteRequestNumber)
                typeList.Add(Audatex.ItemsChoiceType2.quoteRequestVersionNumber)

                req.Items = pItems.ToArray
                req.ItemsElementName = typeList.ToArray
            End If
            ' The proxy is disposed once the response is received.
            Using service As New Audatex.BMSService
                qResp = service.downloadQuote(req)
            End Using

        Catch ex As Exception
        End Try
        Return qResp
    End Function

#End Region

#Region "Send Auda Bridge xml"
    ''' <summary>
    ''' The three eq.mdb tables are read first; then auda.mdb's lines for the quote are cleared, and
    ''' the responses refill them. Sections go in a fixed order, and each is sent even if an earlier
    ''' one failed. The result joins the section codes, for example "L/PT/NP/NS/" when there are
    ''' labours and paints but no parts or sublets. When no section failed, the quote is then
    ''' committed with submitQuote.
    ''' </summary>
    Private Function sendAudaBridge(ByVal supFlag As Boolean) As String
        Dim Msg As String = String.Empty
        Dim FullMsg As String = String.Empty
        Dim laboursX As DataTable = loadLabours()
        Dim paintsX As DataTable = loadPaints()
        Dim partsX As DataTable = loadPartsX()
        Dim sublets As DataTable = loadSublets(supFlag)
        ' The delete happens after all four eq.mdb reads, so the source data is loaded before
        ' auda.mdb's lines for the quote are cleared.
        executeSql("DELETE QuoteDetails.QuoteNo FROM QuoteDetails WHERE QuoteDetails.QuoteNo=" & _qNo, _audadbLoc)
        ' Clearing the cached names makes this upload's requests append to one new n_OSendQ.xml
        ' and its responses to one new n_CSendQR.xml.
        _reqValdeTiaFileName = ""
        _respValdeTiaFileName = ""
        If laboursX.Rows.Count > 0 Then
            Msg = submitBridgeLabours(laboursX)
        Else
            Msg = "NL/"
        End If
        FullMsg = FullMsg & Msg
        If paintsX.Rows.Count > 0 Then
            Msg = submitBridgePaints(paintsX)
        Else
            Msg = "NPT/"
        End If
        FullMsg = FullMsg & Msg
        If partsX.Rows.Count > 0 Then
            Msg = submitBridgeParts(partsX)
        Else
            Msg = "NP/"
        End If
        FullMsg = FullMsg & Msg
        If sublets.Rows.Count <> 0 Then
            Msg = submitBridgeSublets(sublets)
        Else
            Msg = "NS/"
        End If
        FullMsg = FullMsg & Msg
        ' Each section code may have N (nothing to send) or E (empty reply) in front. Example:
        ' "L/NPT/EP/S/" matches, so the quote is committed; any error text in place of a code
        ' breaks the match and no commit is sent.
        If Text.RegularExpressions.Regex.IsMatch(FullMsg, "^[NE]?L/[NE]?PT/[NE]?P/[NE]?S/$") Then
            Msg = submitQuote()
        End If

        ' Only the section codes are returned; the commit's own result is not appended.
        Return FullMsg
    End Function
    ''' <summary>
    ''' Sends service-listed and other parts in one submitParts call and returns "S", "N", a
    ''' formatted error or exception text, or "" when there were no parts to send.
    ''' </summary>
    Private Function sendAudaNet(ByVal supFlag As Boolean)
        Dim Msg As String = String.Empty
        Dim req As New Audatex.submitPartsRequest
        Dim partsA As DataTable = loadPartsA()
        Dim partsN As DataTable = loadPartsN()
        Dim sublets As DataTable = loadSublets(supFlag)
        ' auda.mdb's lines are cleared even when no parts are sent, in which case no lines are
        ' written back.
        executeSql("DELETE QuoteDetails.QuoteNo FROM QuoteDetails WHERE QuoteDetails.QuoteNo=" & _qNo, _audadbLoc)

        If partsA.Rows.Count <> 0 Or partsN.Rows.Count <> 0 Then
            With req
                .credential = New Audatex.Credential With {
                  .userId = _uid,
                  .password = _pwd
                }
                .versions = New Audatex.Versions With {
                   .generator = _generator,
                   .version = _version
                }
                .audaNetParts = sendParts(partsA)
                .nonAudaNetParts = sendParts(partsN)
            End With
            Dim typeList As New List(Of Audatex.ItemsChoiceType2)
            Dim pItems As List(Of Object)
            Dim items As New List(Of Object)
            items.Add(_requestNumber)
            ' The If types both branches as Object. Type 0 sends the version as a Short under the
            ' request-number names; a positive type sends it as a string display name.
            items.Add(If(_valdetiaType > 0, CObj(_requestVersionNumber), CShort(_requestVersionNumber)))
            pItems = items
            typeList.Add(If(_valdetiaType > 0, Audatex.ItemsChoiceType2.claimNumber, Audatex.ItemsChoiceType2.quoteRequestNumber))
            typeList.Add(If(_valdetiaType > 0, Audatex.ItemsChoiceType2.displayName, Audatex.ItemsChoiceType2.quoteRequestVersionNumber))
            req.Items = pItems.ToArray
            req.ItemsElementName = typeList.ToArray
            ' Sublets are read only for this flag: the quote is unlocked when there are none.
            req.unlockQuote = sublets.Rows.Count = (0)
            Try
                ' The request is written without the password through the cached serializer,
                ' before the call is made.
                logAudaPartsOut(req, _qNo)
            Catch ex As Exception

            End Try
            Dim resp As Audatex.submitPartsResponse
            Try
                Using service As New Audatex.BMSService
                    resp = service.submitParts(req)
                    Msg = resp.serviceResponse.Message
                    If resp.serviceResponse.Severity = 0 Then
                        ' As fillOutPaTable goes, "N" means neither part list came back; "S" means
                        ' at least one did and its rows were inserted.
                        If fillOutPaTable(resp) = 0 Then
                            Msg = "N"
                        Else
                            Msg = "S"
                        End If
                        logAudaPartsOutIn(resp, _qNo)
                    Else
                        Msg = String.Format("Error: {0}, Severity: {1}", Msg, resp.serviceResponse.Severity)
                    End If
                End Using

            Catch ex As Exception
                Msg = ex.Message
            End Try
        End If
        Return Msg
    End Function

    ''' <summary>
    ''' Sends one file for the stored request number and numeric version. The path comes from
    ''' _compCode as set by UploadFiles, and "Ph" means success.
    ''' </summary>
    Private Function submitPhoto()
        Dim Msg As String = ""
        If File.Exists(_compCode) Then
            Dim flInf As New FileInfo(_compCode)
            Dim req As New Audatex.submitFileRequest
            With req
                .credential = New Audatex.Credential With {
                  .userId = _uid,
                  .password = _pwd
                }
                .versions = New Audatex.Versions With {
                   .generator = _generator,
                   .version = _version
                }
                .attachment = addImg(flInf)
            End With
            Dim typeList As New List(Of Audatex.ItemsChoiceType2)
            Dim pItems As List(Of Object)
            Dim items As New List(Of Object)
            items.Add(_requestNumber)
            items.Add(CShort(_requestVersionNumber))
            pItems = items
            typeList.Add(Audatex.ItemsChoiceType2.quoteRequestNumber)
            typeList.Add(Audatex.ItemsChoiceType2.quoteRequestVersionNumber)
            req.Items = pItems.ToArray
            req.ItemsElementName = typeList.ToArray
            ' The request is appended to the cached outgoing log, without the password, before
            ' sending.
            logAudaxml(req, "SendFiles", 2)
            Try
                Dim resp As Audatex.submitFileResponse
                Using service As New Audatex.BMSService
                    resp = service.submitFile(req)
                    Msg = resp.serviceResponse.Message
                    If resp.serviceResponse.Severity = 0 Then
                        Msg = "Ph"
                    Else
                        Msg = String.Format("Error: {0}, Severity: {1}", Msg, resp.serviceResponse.Severity)
                    End If
                End Using
            Catch ex As Exception
                Msg = ex.Message
            End Try
        Else
            Msg = "Cannot find file " & _compCode
        End If
        Return Msg
    End Function
    ''' <summary>
    ''' The name is lower-cased. A .jpg file is labelled jpg and Photo; any other extension is
    ''' labelled pdf and PDF.
    ''' </summary>
    Private Function addImg(ByVal qFile As FileInfo)
        Dim flx As New Audatex.Attachment
        With flx
            .fileName = LCase(qFile.Name)
            If LCase(qFile.Extension) = ".jpg" Then
                .fileExtension = "jpg"
                .attachmentProperty = "Photo"
            Else
                .fileExtension = "pdf"
                .attachmentProperty = "PDF"
            End If
            .attachment = imageArr(qFile.FullName)
        End With
        Return flx
    End Function
    Private Shared Function imageArr(ByVal imgFileName As String) As Byte()
        ' Create a file object with the specified file.
        Dim fi As New FileInfo(imgFileName)
        ' Read this file into a Byte buffer with size of the file.
        Dim fileLen As Long = fi.Length
        ' The buffer is sized to the file's length and filled by a single Read from the start of
        ' the file.
        Dim Buffer As Byte() = New Byte(CInt(fileLen) - 1) {}
        ' Create a stream based on this file.
        Dim fs As FileStream = fi.OpenRead
        fs.Read(Buffer, 0, fileLen)
        ' Close fileStream
        fs.Close()

        Return Buffer
    End Function
    ''' <summary>
    ''' Lists the quote's attachments, saves each into images, and returns "Ph" for severity 0.
    ''' </summary>
    Private Function getallFiles()
        Dim req As New Audatex.getFileListRequest
        Dim Msg As String = ""

        With req
            .credential = New Audatex.Credential With {
              .userId = _uid,
              .password = _pwd
            }
            .versions = New Audatex.Versions With {
               .generator = _generator,
               .version = _version
            }
        End With
        Dim typeList As New List(Of Audatex.ItemsChoiceType2)
        Dim pItems As List(Of Object)
        Dim items As New List(Of Object)
        items.Add(_requestNumber)
        items.Add(CShort(_requestVersionNumber))
        pItems = items
        typeList.Add(Audatex.ItemsChoiceType2.quoteRequestNumber)
        typeList.Add(Audatex.ItemsChoiceType2.quoteRequestVersionNumber)
        req.Items = pItems.ToArray
        req.ItemsElementName = typeList.ToArray
        logAudaxml(req, "GetFiles", 2)
        Try
            Dim resp As Audatex.getFileListResponse
            Using service As New Audatex.BMSService
                resp = service.getFileList(req)
                Msg = resp.serviceResponse.Message
                ' The attachments are saved before the severity check; a Nothing list throws, and
                ' the exception text is returned.
                For Each Fl In resp.attachmentList
                    saveAudaFile(Fl)
                Next


                If resp.serviceResponse.Severity = 0 Then
                    Msg = "Ph"
                Else
                    Msg = String.Format("Error: {0}, Severity: {1}", Msg, resp.serviceResponse.Severity)
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return Msg
    End Function

    ''' <summary>
    ''' In the bridge flow every part goes as a non-listed part, and the quote is identified by
    ''' claim number and display name.
    ''' </summary>
    Private Function submitBridgeParts(ByVal partsX As DataTable)
        Dim req As New Audatex.submitPartsRequest
        Dim Msg As String = ""
        With req
            .credential = New Audatex.Credential With {
              .userId = _uid,
              .password = _pwd
            }
            .versions = New Audatex.Versions With {
               .generator = _generator,
               .version = _version
            }
            .nonAudaNetParts = sendParts(partsX)
        End With
        Dim typeList As New List(Of Audatex.ItemsChoiceType2)
        Dim pItems As List(Of Object)
        Dim items As New List(Of Object)
        items.Add(_requestNumber)
        items.Add(_requestVersionNumber)
        pItems = items
        typeList.Add(Audatex.ItemsChoiceType2.claimNumber)
        typeList.Add(Audatex.ItemsChoiceType2.displayName)
        req.Items = pItems.ToArray
        req.ItemsElementName = typeList.ToArray
        ' The request always unlocks the quote, whether or not sublets follow.
        req.unlockQuote = True
        logAudaxml(req, "SendQ", 2)
        Dim resp As Audatex.submitPartsResponse
        ' This method has no handler of its own: an exception here reaches UploadQuote, which
        ' returns "Oops".
        Using service As New Audatex.BMSService
            resp = service.submitParts(req)
            Msg = resp.serviceResponse.Message
            If resp.serviceResponse.Severity = 0 Then
                logAudaxml(resp, "SendQR", 3)
                If fillOutPaTable(resp) = 0 Then
                    Msg = "EP/"
                Else
                    Msg = "P/"
                End If
            Else
                Msg = String.Format("Error: {0}, Severity: {1}", Msg, resp.serviceResponse.Severity)
            End If
        End Using
        Return Msg
    End Function
    ''' <summary>
    ''' Returns "S/" or "ES/" for the sublet section. Like submitBridgeParts, an exception reaches
    ''' UploadQuote.
    ''' </summary>
    Private Function submitBridgeSublets(ByVal sublets As DataTable)
        Dim req As New Audatex.submitSubletsRequest
        Dim Msg As String = ""
        With req
            .credential = New Audatex.Credential With {
              .userId = _uid,
              .password = _pwd
            }
            .versions = New Audatex.Versions With {
               .generator = _generator,
               .version = _version
            }
            .sublets = sendSublets(sublets)
        End With
        Dim typeList As New List(Of Audatex.ItemsChoiceType2)
        Dim pItems As List(Of Object)
        Dim items As New List(Of Object)
        items.Add(_requestNumber)
        items.Add(_requestVersionNumber)
        pItems = items
        typeList.Add(Audatex.ItemsChoiceType2.claimNumber)
        typeList.Add(Audatex.ItemsChoiceType2.displayName)
        req.Items = pItems.ToArray
        req.ItemsElementName = typeList.ToArray
        logAudaxml(req, "SendQ", 2)
        Dim resp As Audatex.submitSubletsResponse
        Using service As New Audatex.BMSService
            resp = service.submitSublets(req)
            Msg = resp.serviceResponse.Message
            ' A severity-0 reply without a sublet list is still reported in error form, for
            ' example "Error: X, Severity: 0", which stops the commit in sendAudaBridge.
            If resp.serviceResponse.Severity = 0 AndAlso resp.sublets IsNot Nothing Then
                logAudaxml(resp, "SendQR", 3)
                If fillOutSublTable(resp) = 0 Then
                    Msg = "ES/"
                Else
                    Msg = "S/"
                End If
            Else
                Msg = String.Format("Error: {0}, Severity: {1}", Msg, resp.serviceResponse.Severity)
            End If
        End Using
        Return Msg
    End Function
    ''' <summary>
    ''' Returns "L/" when labours came back, "EL/" when the reply had none, otherwise an error or
    ''' exception text that stops the commit.
    ''' </summary>
    Private Function submitBridgeLabours(ByVal labours As DataTable)
        Dim req As New Audatex.submitLabourRequest
        Dim Msg As String = ""
        With req
            .credential = New Audatex.Credential With {
              .userId = _uid,
              .password = _pwd
            }
            .versions = New Audatex.Versions With {
               .generator = _generator,
               .version = _version
            }
            .labours = sendLabours(labours)
        End With
        Dim typeList As New List(Of Audatex.ItemsChoiceType2)
        Dim pItems As List(Of Object)
        Dim items As New List(Of Object)
        items.Add(_requestNumber)
        items.Add(_requestVersionNumber)
        pItems = items
        typeList.Add(Audatex.ItemsChoiceType2.claimNumber)
        typeList.Add(Audatex.ItemsChoiceType2.displayName)
        req.Items = pItems.ToArray
        req.ItemsElementName = typeList.ToArray
        logAudaxml(req, "SendQ", 2)
        ' Unlike the parts and sublet sections, an exception here is turned into its message, and
        ' the paint section is still sent.
        Try
            Dim resp As Audatex.submitLabourResponse
            Using service As New Audatex.BMSService
                resp = service.submitLabour(req)
                Msg = resp.serviceResponse.Message
                If resp.serviceResponse.Severity = 0 Then
                    logAudaxml(resp, "SendQR", 3)
                    If fillLaborTable(resp) = 0 Then
                        Msg = "EL/"
                    Else
                        Msg = "L/"
                    End If
                Else
                    Msg = String.Format("Error: {0}, Severity: {1}", Msg, resp.serviceResponse.Severity)
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return Msg
    End Function

    ''' <summary>
    ''' Returns "PT/" or "EPT/" on severity 0, otherwise error text; the rows written use the stored
    ''' quote number.
    ''' </summary>
    Private Function submitBridgePaints(ByVal paints As DataTable)
        Dim req As New Audatex.submitPaintRequest
        Dim Msg As String = String.Empty
        With req
            .credential = New Audatex.Credential With {
              .userId = _uid,
              .password = _pwd
            }
            .versions = New Audatex.Versions With {
               .generator = _generator,
               .version = _version
            }
            .paints = sendPaints(paints)
        End With
        Dim typeList As New List(Of Audatex.ItemsChoiceType2)
        Dim pItems As List(Of Object)
        Dim items As New List(Of Object)
        items.Add(_requestNumber)
        items.Add(_requestVersionNumber)
        pItems = items
        typeList.Add(Audatex.ItemsChoiceType2.claimNumber)
        typeList.Add(Audatex.ItemsChoiceType2.displayName)
        req.Items = pItems.ToArray
        req.ItemsElementName = typeList.ToArray
        logAudaxml(req, "SendQ", 2)
        Try
            Dim resp As Audatex.submitPaintResponse
            Using service As New Audatex.BMSService
                resp = service.submitPaint(req)
                Msg = resp.serviceResponse.Message
                If resp.serviceResponse.Severity = 0 Then
                    logAudaxml(resp, "SendQR", 3)
                    If fillPaintTable(resp) = 0 Then
                        Msg = "EPT/"
                    Else
                        Msg = "PT/"
                    End If
                Else
                    Msg = String.Format("Error: {0}, Severity: {1}", Msg, resp.serviceResponse.Severity)
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return Msg
    End Function

    ''' <summary>
    ''' Commits the quote under claim number and display name; it runs only after every bridge
    ''' section reported a plain, N or E code.
    ''' </summary>
    Private Function submitQuote()
        Dim req As New Audatex.submitQuoteRequest
        Dim Msg As String = String.Empty
        With req
            .credential = New Audatex.Credential With {
              .userId = _uid,
              .password = _pwd
            }
            .versions = New Audatex.Versions With {
               .generator = _generator,
               .version = _version
            }
        End With
        Dim typeList As New List(Of Audatex.ItemsChoiceType2)
        Dim pItems As List(Of Object)
        Dim items As New List(Of Object)
        items.Add(_requestNumber)
        items.Add(_requestVersionNumber)
        pItems = items
        typeList.Add(Audatex.ItemsChoiceType2.claimNumber)
        typeList.Add(Audatex.ItemsChoiceType2.displayName)
        req.Items = pItems.ToArray
        req.ItemsElementName = typeList.ToArray
        Dim resp As Audatex.submitQuoteResponse
        Try
            Using service As New Audatex.BMSService
                resp = service.submitQuote(req)
                Msg = resp.serviceResponse.Message
                ' On success the confirmation is logged as an incoming SubmitQuote file and "S" is
                ' returned.
                If resp.serviceResponse.Severity = 0 Then
                    logAudaconf(resp, _qNo)
                    Msg = "S"
                Else
                    Msg = String.Format("Error: {0}, Severity: {1}", Msg, resp.serviceResponse.Severity)
                End If
            End Using
        Catch ex As Exception
            Msg = ex.Message
        End Try
        Return Msg
    End Function
#End Region

End Class
