' Stand-in for the DMS SOAP web service that DMS.Service1 calls, which can't be had here. It
' listens on a localhost port and answers the SOAP 1.1 requests Service1 sends, with the program's
' own DMS classes for the XML. Its state is files in a data folder:
'   licences.txt                         one workshop a line: matricola, partita IVA, DMS user code
'   <matricola>/customers/<id>.xml       customers stored by UpdateCustomer and SendCustomersList
'   <matricola>/dossiers/<id>.xml        dossiers stored by UpdateDossier
'   <matricola>/customers-to-download/   CustomerWCDTO files (as XmlSerializer writes them) waiting
'   <matricola>/dossiers-to-download/    DossierWCDTO files waiting
' Usage: mono DmsStandIn.exe PORT DATA-FOLDER
Imports System.Net

Module DmsStandIn

    Private Const WincarNs As String = "http://WincarWS/"
    Private Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private data As String

    Sub Main(ByVal args As String())
        data = Path.GetFullPath(args(1))
        Directory.CreateDirectory(data)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://localhost:" & args(0) & "/")
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("DMS stand-in listening on port " & args(0))
        While True
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Dim request As New XmlDocument
                request.Load(ctx.Request.InputStream)
                Dim reply As XmlDocument = Answer(request)
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                reply.Save(ctx.Response.OutputStream)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString)
                ctx.Response.StatusCode = 500
            End Try
            ctx.Response.Close()
        End While
    End Sub

    ''' <summary>Reads the operation, checks the workshop and builds the SOAP answer.</summary>
    Private Function Answer(ByVal request As XmlDocument) As XmlDocument
        Dim ns As New XmlNamespaceManager(request.NameTable)
        ns.AddNamespace("s", SoapNs)
        ns.AddNamespace("w", WincarNs)
        Dim op As XmlElement = CType(request.SelectSingleNode("/s:Envelope/s:Body/*", ns), XmlElement)
        Dim user As String = request.SelectSingleNode("//w:AuthHeader/w:Username", ns)?.InnerText
        Dim password As String = request.SelectSingleNode("//w:AuthHeader/w:Password", ns)?.InnerText
        Dim code As Integer = CInt(Arg(op, "wincarLicenseCode", GetType(Integer)))
        Dim workshop As String() = Licence(code, user, password)
        Dim result As Object

        If op.LocalName = "GetDMS_User" Then
            result = If(workshop Is Nothing, "", workshop(2))
        ElseIf workshop Is Nothing Then
            result = Refused(op.LocalName)
        Else
            Dim folder As String = Path.Combine(data, CStr(code))
            Select Case op.LocalName
                Case "UpdateCustomer"
                    result = UpdateCustomer(folder, CType(Arg(op, "Cliente", GetType(CustomerWCDTO)), CustomerWCDTO))
                Case "UpdateDossier"
                    result = UpdateDossier(folder, CType(Arg(op, "Pratica", GetType(DossierWCDTO)), DossierWCDTO), CBool(Arg(op, "toDelete", GetType(Boolean))))
                Case "SendCustomersList"
                    result = SendCustomersList(folder, CType(Arg(op, "wincarCustomerList", GetType(DataTable)), DataTable))
                Case "GetCustomersToDownload"
                    Dim id As Long = CLng(Arg(op, "eServiceId", GetType(Long)))
                    result = New DMSDownloadResult With {.Message = "", .CustomerList = Waiting(Of CustomerWCDTO)(folder, "customers").Select(Function(w) w.Value).Where(Function(c) id = 0 OrElse c.EServiceId = id).ToArray}
                Case "GetDossiersToDownload"
                    Dim id As Long = CLng(Arg(op, "eServiceId", GetType(Long)))
                    result = New DMSDownloadResult With {.Message = "", .DossierList = Waiting(Of DossierWCDTO)(folder, "dossiers").Select(Function(w) w.Value).Where(Function(d) id = 0 OrElse d.EServiceId = id).ToArray}
                Case "SetCustomerDownloaded"
                    result = Downloaded(Waiting(Of CustomerWCDTO)(folder, "customers"), CInt(Arg(op, "customerId", GetType(Integer))))
                Case "SetDossierDownloaded"
                    result = Downloaded(Waiting(Of DossierWCDTO)(folder, "dossiers"), CInt(Arg(op, "dossierId", GetType(Integer))))
                Case Else
                    result = New DMSResult With {.ErrorCode = 2, .Message = "Operazione sconosciuta: " & op.LocalName}
            End Select
        End If
        Return Envelope(op.LocalName, result)
    End Function

    ''' <summary>The licence line of the workshop the call names, or Nothing when it is unknown.</summary>
    Private Function Licence(ByVal code As Integer, ByVal user As String, ByVal password As String) As String()
        Dim file As String = Path.Combine(data, "licences.txt")
        If Not IO.File.Exists(file) Then Return Nothing
        For Each line As String In IO.File.ReadAllLines(file)
            Dim fields As String() = line.Split({" "c, ","c, ";"c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If fields.Length >= 3 AndAlso fields(0) = CStr(code) AndAlso user = Right("0000000000" & fields(0), 10) AndAlso password = fields(1) Then Return fields
        Next
        Return Nothing
    End Function

    Private Function Refused(ByVal operation As String) As DMSResult
        Dim message As String = "Officina non riconosciuta"
        Select Case operation
            Case "UpdateCustomer", "UpdateDossier"
                Return New DMSUpdateResult With {.ErrorCode = 1, .Message = message}
            Case "SendCustomersList"
                Return New DMSLoadNewCustomersResult With {.ErrorCode = 1, .Message = message}
            Case "GetCustomersToDownload", "GetDossiersToDownload"
                Return New DMSDownloadResult With {.ErrorCode = 1, .Message = message}
        End Select
        Return New DMSResult With {.ErrorCode = 1, .Message = message}
    End Function

    Private Function UpdateCustomer(ByVal folder As String, ByVal customer As CustomerWCDTO) As DMSUpdateResult
        If customer.EServiceId <= 0 Then customer.EServiceId = NextId(folder, "customers")
        Store(folder, "customers", customer.EServiceId, customer)
        Return New DMSUpdateResult With {.Message = "", .eServiceId = customer.EServiceId}
    End Function

    Private Function UpdateDossier(ByVal folder As String, ByVal dossier As DossierWCDTO, ByVal toDelete As Boolean) As DMSUpdateResult
        Dim file As String = Path.Combine(folder, "dossiers", dossier.EServiceId & ".xml")
        If toDelete Then
            If dossier.EServiceId <= 0 OrElse Not IO.File.Exists(file) Then Return New DMSUpdateResult With {.ErrorCode = 3, .Message = "Pratica " & dossier.EServiceId & " non presente"}
            IO.File.Delete(file)
            Return New DMSUpdateResult With {.Message = "", .hasBeenDeleted = True, .eServiceId = dossier.EServiceId}
        End If
        If dossier.EServiceId <= 0 Then
            If String.IsNullOrEmpty(dossier.AccCode) Then Return New DMSUpdateResult With {.ErrorCode = 4, .Message = "Codice utente DMS mancante"}
            dossier.EServiceId = NextId(folder, "dossiers")
            dossier.Id = CInt(dossier.EServiceId)
            dossier.NumeroCommessaSRV = Now.Year & dossier.EServiceId.ToString("0000")
        ElseIf IO.File.Exists(file) Then
            Dim stored As DossierWCDTO = Load(Of DossierWCDTO)(file)
            dossier.Id = stored.Id
            dossier.NumeroCommessaSRV = stored.NumeroCommessaSRV
        End If
        Store(folder, "dossiers", dossier.EServiceId, dossier)
        Return New DMSUpdateResult With {.Message = "", .eServiceId = dossier.EServiceId, .numeroCommessa = dossier.NumeroCommessaSRV, .idDMS = dossier.Id}
    End Function

    Private Function SendCustomersList(ByVal folder As String, ByVal table As DataTable) As DMSLoadNewCustomersResult
        Dim codes As New List(Of String)
        For Each row As DataRow In table.Rows
            Dim text = Function(column As String) If(table.Columns.Contains(column), row(column).ToString.Trim, "")
            Dim individual As Boolean = text("F_PRIVATO") = "True"
            Dim customer As New CustomerWCDTO With {.IsIndividual = individual, .LastName = text(If(individual, "F_COGNOM", "F_RAGSOC")), .FirstName = text("F___NOME"),
                .Address = text("F_VIACLI"), .City = text("F_CITTAC"), .Zip = text("F_CAPCLI"), .Province = text("F_PROCLI"), .VatCode = text("F_PARIVA"), .FiscalCode = text("F_CODFIS"),
                .PhoneNumber = text("F_TELEFO"), .FaxNumber = text("F_NUMFAX"), .MobileNumber = text("F_CELLUL"), .eMail = text("F__EMAIL"), .Privacy = -CInt(Val(text("F_PRIVACY"))),
                .EServiceId = NextId(folder, "customers"), .LastWincarUpdate = Now}
            Store(folder, "customers", customer.EServiceId, customer)
            codes.Add(text("F_CODCLI") & "|" & customer.EServiceId)
        Next
        Return New DMSLoadNewCustomersResult With {.Message = "", .WebcarCustomerCodeList = codes.ToArray}
    End Function

    ''' <summary>The waiting items of one kind, each with its file.</summary>
    Private Function Waiting(Of T)(ByVal folder As String, ByVal kind As String) As List(Of KeyValuePair(Of String, T))
        Dim dir As String = Path.Combine(folder, kind & "-to-download")
        Dim items As New List(Of KeyValuePair(Of String, T))
        If Directory.Exists(dir) Then
            For Each file As String In Directory.GetFiles(dir, "*.xml").OrderBy(Function(f) f)
                items.Add(New KeyValuePair(Of String, T)(file, Load(Of T)(file)))
            Next
        End If
        Return items
    End Function

    Private Function Downloaded(Of T As WCDTOBaseOfInt32)(ByVal items As List(Of KeyValuePair(Of String, T)), ByVal id As Integer) As DMSResult
        For Each item In items.Where(Function(w) w.Value.Id = id)
            IO.File.Delete(item.Key)
            Return New DMSResult With {.Message = ""}
        Next
        Return New DMSResult With {.ErrorCode = 3, .Message = "Elemento " & id & " non in attesa"}
    End Function

    Private Function NextId(ByVal folder As String, ByVal kind As String) As Long
        Dim dir As String = Path.Combine(folder, kind)
        If Not Directory.Exists(dir) Then Return 1
        Return Directory.GetFiles(dir, "*.xml").Select(Function(f) CLng(Path.GetFileNameWithoutExtension(f))).DefaultIfEmpty(0).Max() + 1
    End Function

    Private Sub Store(ByVal folder As String, ByVal kind As String, ByVal id As Long, ByVal item As Object)
        Directory.CreateDirectory(Path.Combine(folder, kind))
        Using stream As New FileStream(Path.Combine(folder, kind, id & ".xml"), FileMode.Create)
            Dim serializer As New XmlSerializer(item.GetType)
            serializer.Serialize(stream, item)
        End Using
    End Sub

    Private Function Load(Of T)(ByVal file As String) As T
        Using stream As New FileStream(file, FileMode.Open)
            Return CType(New XmlSerializer(GetType(T)).Deserialize(stream), T)
        End Using
    End Function

    ''' <summary>A parameter of the wrapped request, read as its type.</summary>
    Private Function Arg(ByVal op As XmlElement, ByVal name As String, ByVal type As Type) As Object
        Dim node As XmlNode = op.Item(name, WincarNs)
        If node Is Nothing Then Return Nothing
        Dim serializer As New XmlSerializer(type, New XmlRootAttribute(name) With {.Namespace = WincarNs})
        Return serializer.Deserialize(New XmlNodeReader(node))
    End Function

    Private Function Envelope(ByVal operation As String, ByVal result As Object) As XmlDocument
        Dim doc As New XmlDocument
        Dim env As XmlElement = doc.AppendChild(doc.CreateElement("soap", "Envelope", SoapNs))
        Dim body As XmlElement = env.AppendChild(doc.CreateElement("soap", "Body", SoapNs))
        Dim response As XmlElement = body.AppendChild(doc.CreateElement(operation & "Response", WincarNs))
        Dim part As New XmlDocument
        Using writer As XmlWriter = part.CreateNavigator.AppendChild()
            Dim serializer As New XmlSerializer(result.GetType, New XmlRootAttribute(operation & "Result") With {.Namespace = WincarNs})
            serializer.Serialize(writer, result)
        End Using
        response.AppendChild(doc.ImportNode(part.DocumentElement, True))
        Return doc
    End Function

End Module
