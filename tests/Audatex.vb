Imports System.IO

Namespace Global.Backend.Tests
    ''' <summary>
    ''' For the Audatex plug-ins as the host runs them: the Portals stand-in serving task T1 and quote,
    ''' claim, vehicle and attachment of display name ABC1 (claim CLM1), and the host's eq.mdb holding
    ''' quote 42 of company ACME, and an empty auda.mdb.
    ''' </summary>
    Public MustInherit Class AudatexFixture
        Implements IDisposable

        Protected ReadOnly _portal As New Portal()
        Protected ReadOnly _host As HostFolder

        Protected Sub New()
            _host = New HostFolder(_portal)
            _host.Database("EQ",
                "INSERT INTO ItemTypes VALUES ('RR', 'Remove and refit', 'LAB', 1, 0, 0), ('S1', 'Paint', 'PNT', 1, 1, 0), ('PA', 'Parts', 'PRT', 0, 0, 1), ('SBMS', 'Sublet', 'SUB', 0, 0, 1);" &
                "INSERT INTO QuoteDetails (CompCode, QuoteNo, AudaLine, AudaType, ItemType, Description, HoursQuoted, DollarsQuoted, Rate, PartLine, PartNumber, Deleted) VALUES " &
                "('ACME', 42, 1, 'A', 'RR', 'Refit bumper', 2, 120, 60, 0, '', 0), ('ACME', 42, 2, 'A', 'S1', 'Paint bumper', 3, 180, 60, 0, '', 0), " &
                "('ACME', 42, 3, 'A', 'PA', 'Bumper bar', 1, 400, 10, 1, 'FB-1', 0), ('ACME', 42, 3, 'A', 'PA', 'Bumper bar', 1, 50, 12, 1, 'FB-2', 0), " &
                "('ACME', 42, 5, 'N', 'PA', 'Headlamp', 1, 300, 10, 1, 'HL-2', 0), ('ACME', 42, 4, 'A', 'SBMS', 'Alarm refit', 1, 80, 0, 1, '', 0);")
            ' With no rows given, auda.mdb holds only its schema.
            _host.Database("auda")
            ' This is served as tasks/T1.xml. A test can call Task again with another id or status
            ' to add more tasks for the same display name.
            Task("T1", "RFQ Received")
            Place("quotes", "<quoteReference>ABC1</quoteReference><labours><labour><quoteLineNumber>1</quoteLineNumber><labourType>RR</labourType><labourDescription>Refit bumper</labourDescription><labourAmount>120</labourAmount><labourHours>2</labourHours><labourRate>60</labourRate></labour></labours>" &
                  "<paints><paint><quoteLineNumber>2</quoteLineNumber><paintWorkType>PAIN</paintWorkType><paintDescription>Paint bumper</paintDescription><paintAmount>180</paintAmount><paintHours>3</paintHours><paintRate>60</paintRate></paint></paints>" &
                  "<audaNetParts><part><quoteLineNumber>3</quoteLineNumber><partType>NEW</partType><partNumber>FB-1</partNumber><partDescription>Bumper bar</partDescription><partAmount>450</partAmount><partMarkUpPercentage>10</partMarkUpPercentage></part></audaNetParts>" &
                  "<sublets><sublet><quoteLineNumber>4</quoteLineNumber><subletType>ALRM</subletType><subletDescription>Alarm refit</subletDescription><subletAmount>80</subletAmount><subletManagementFlag>EXT</subletManagementFlag></sublet></sublets>" &
                  "<discount>10</discount><calculationId>CALC7</calculationId>")
            Place("claims", "<claimNumber>CLM1</claimNumber><workProvider>ACME INSURANCE</workProvider><totalExcessAmount>500</totalExcessAmount><bookingAppointmentDateTime>2026-12-20T09:30:00</bookingAppointmentDateTime><mainContact><firstName>Jane</firstName><lastName>Citizen</lastName><phone>0299990000</phone><mobile>0400000000</mobile><email>jane@example.com</email></mainContact>")
            Place("vehicles", "<registration>ABC123</registration><make>TOYOTA</make><model>COROLLA</model><vin>JT01</vin><color>WHITE</color><odometer>45000</odometer>")
            ' The attachment's bytes are written under files/ABC1 with the file name 1.jpg.
            IO.File.WriteAllBytes(_portal.File("audatex", "files", "ABC1", "1.jpg"), {255, 216, 255, 217})
        End Sub

        ''' <summary>Task id of display name ABC1 with the given business status.</summary>
        Protected Sub Task(id As String, status As String)
            ' Every task names case C1, claim CLM1 and display name ABC1, so each one leads to the
            ' quote, claim and vehicle files that Place writes; only the id and status differ.
            IO.File.WriteAllText(_portal.File("audatex", "tasks", id & ".xml"),
                "<taskId>" & id & "</taskId><caseId>C1</caseId><claimNumber>CLM1</claimNumber><displayName>ABC1</displayName><claimStatusVersion>1</claimStatusVersion><taskStatus>OPEN</taskStatus><businessStatusKind>K</businessStatusKind><businessStatusText>" & status & "</businessStatusText><creationDate>2026-12-01T09:00:00</creationDate>")
        End Sub

        Protected Sub Place(kind As String, content As String)
            IO.File.WriteAllText(_portal.File("audatex", kind, "ABC1.xml"), content)
        End Sub

        ''' <summary>What the stand-in received for display name or quote request number name.</summary>
        Protected Function Received(name As String, operation As String) As String
            Return IO.File.ReadAllText(_portal.File("audatex", "received", name, operation & ".xml"))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _host.Dispose()
            _portal.Dispose()
        End Sub
    End Class
End Namespace
