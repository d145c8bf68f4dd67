' Moves the plug-in's settings and lookup tables between XML files and the shared gbl globals.
' Logging attributes live in the adapter .config beside the executable. Account details, options
' and the company list live in a per-user data file. Tax codes, item tax codes, customer entity
' use codes and ship options live in files in the selected company's folder. Each table has a Read
' routine that walks its file with a forward-only XmlTextReader, a Create routine that writes the
' file from the globals, and an Update routine that deletes and recreates it. The company-folder
' Read routines return at once while gblSage50CompanyPath, which ReadXMLGeneralData sets from the
' selected company record, is empty.
Imports System.IO

Namespace AvaTax_for_Sage50
Module XmlFunctions

    ''' <summary>
    ''' The general data file is kept in Data_Path, and its older name is looked for in App_Path.
    ''' The table files are kept in the company folder, and AvaTaxTaxCodeFilename is also looked for
    ''' in Data_Path.
    ''' </summary>
    Const GeneralDataFilename As String = "AvaTax for Sage 50 US Edition (Peachtree) Data.xml"
    Const GeneralDataOldFilename As String = "AvaTaxForPeachtreeData.xml"
    Const ShipOptionFilename As String = "AvaTaxShipOptions.xml"
    Const AvaTaxTaxCodeFilename As String = "AvaTaxTaxCodes.xml"
    Const CustomTaxCodeFilename As String = "CustomTaxCodes.xml"
    Const ItemTaxCodeFilename As String = "AvaTaxItemTaxCodes.xml"
    Const CustomerEntityUseCodesFilename As String = "AvaTaxCustomerEntityUseCodes.xml"

    ''' <summary>
    ''' Folder of the running application; used here only to look for the general data file under
    ''' its older name.
    ''' </summary>
    Private Function App_Path() As String
        Return My.Application.Info.DirectoryPath
    End Function

    ''' <summary>
    ''' Starts from the per-user application data folder, which is built from the assembly's
    ''' company, product and version attributes. When that folder ends in a backslash plus
    ''' gblPluginVersion, the last 8 characters are cut. If what remains ends in "(Peachtree)", a
    ''' further 42 are cut. Any other folder is returned unchanged. The result has no trailing
    ''' backslash, so every caller appends one before the file name.
    ''' </summary>
    Private Function Data_Path() As String

        Dim strData As String

        strData = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
        ' Both cuts are fixed character counts, so they only line up with these exact suffixes;
        ' the check on each suffix keeps other folder shapes from being cut.
        If strData.EndsWith("\" & gblPluginVersion) Then
            strData = strData.Substring(0, Len(strData) - 8)
            If strData.EndsWith("(Peachtree)") Then
                strData = strData.Substring(0, Len(strData) - 42)
            End If
        End If
        Return strData

    End Function

    ''' <summary>
    ''' Copies the attributes of the AvaLogger element in the adapter .config into the logging
    ''' globals; UpdateXMLAvalaraConfigFile writes them back to the same attributes.
    ''' </summary>
    Friend Sub ReadXMLAvalaraConfigFile()

        Dim xmlDoc As New Xml.XmlDocument
        Dim rootXmlNode As Xml.XmlNode 'Note: in dot net, node is more like a complex type.  It's a root of a tree.. 
        Dim sXMLAPLDocumentName As String = "Avalara.AvaTax.Adapter.dll.config"

        ' With no resolver, loading fetches no external DTD or entity.
        xmlDoc.XmlResolver = Nothing
        ' There is no Try here, so a missing or malformed .config raises to the caller.
        xmlDoc.Load(Application.StartupPath & "/" & sXMLAPLDocumentName)
        rootXmlNode = xmlDoc.DocumentElement
        'Select a node 
        For Each node As Xml.XmlNode In rootXmlNode.ChildNodes
            ' Only direct children of the root are examined; attributes with names not listed in
            ' the Select Case are ignored.
            If node.Name = "AvaLogger" Then
                For Count As Integer = 0 To node.Attributes.Count - 1
                    Dim val As String = node.Attributes.Item(Count).Value
                    Dim Name As String = node.Attributes.Item(Count).Name
                    Select Case Name
                        Case "logFilePath"
                            ' Values are taken as the raw attribute text; any conversion happens
                            ' on assignment to the global.
                            gblLogFile = val
                        Case "logLevel"
                            gblLogLevel = val
                        Case "logMessages"
                            gblLogMessages = val
                        Case "logTransactions"
                            gblLogTransactions = val
                        Case "logSoap"
                            gblLogSoap = val
                    End Select
                Next Count
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rewrites, in place, only the attributes AvaLogger already has. A setting with no matching
    ''' attribute in the file is not added.
    ''' </summary>
    Friend Sub UpdateXMLAvalaraConfigFile()

        Dim xmlDoc As New Xml.XmlDocument
        Dim rootXmlNode As Xml.XmlNode 'Note: in dot net, node is more like a complex type.  It's a root of a tree.. 
        Dim sXMLAPLDocumentName As String = "Avalara.AvaTax.Adapter.dll.config"

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(Application.StartupPath & "/" & sXMLAPLDocumentName)
        rootXmlNode = xmlDoc.DocumentElement
        'Select a node 
        For Each node As Xml.XmlNode In rootXmlNode.ChildNodes
            If node.Name = "AvaLogger" Then
                For Count As Integer = 0 To node.Attributes.Count - 1
                    Dim val As String = Nothing
                    Dim Name As String = node.Attributes.Item(Count).Name
                    Select Case Name
                        Case "logFilePath"
                            val = gblLogFile
                        Case "logLevel"
                            val = gblLogLevel
                        Case "logMessages"
                            ' IIf returns Object, hence the ToString. The flags are written as
                            ' lowercase "true" or "false".
                            val = IIf(gblLogMessages = True, "true", "false").ToString
                        Case "logTransactions"
                            val = IIf(gblLogTransactions = True, "true", "false").ToString
                        Case "logSoap"
                            val = IIf(gblLogSoap = True, "true", "false").ToString
                    End Select
                    node.Attributes.Item(Count).Value = val
                Next Count
            End If
        Next
        Try
            ' Saves over the same file that was loaded from the startup folder.
            xmlDoc.Save(Application.StartupPath & "/" & sXMLAPLDocumentName)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads account details, options, the company list and any ship options from the general data
    ''' file into the globals. When no file exists, defaults are set up and a new file is written.
    ''' When reading fails, the file is rewritten from whatever the globals then hold.
    ''' </summary>
    Friend Sub ReadXMLGeneralData()

        ' Key and Password are stored as hex text of encrypted bytes by CreateXmlGeneralData; this
        ' instance reverses that with HexToBytes and Decrypt.
        Dim myTripleDES As New TripleDES
        Dim success As Boolean = False

        Try

            ' The current name in the data folder wins. The older-named file in the application
            ' folder is used only when the current one is missing. It is then copied under the
            ' current name and read from the data folder, and the old file stays where it is.
            If File.Exists(Data_Path() + "\" & GeneralDataFilename) = True Then
                success = True
            ElseIf File.Exists(App_Path() + "\" & GeneralDataOldFilename) = True Then
                File.Copy(App_Path() + "\" & GeneralDataOldFilename, Data_Path() + "\" & GeneralDataFilename)
                success = True
            End If

            If success Then

                ' The reader is closed explicitly at the end of this branch, not by a Using block.
                Dim textReader As New Xml.XmlTextReader(Data_Path() + "\" & GeneralDataFilename)
                textReader.WhitespaceHandling = Xml.WhitespaceHandling.None
                textReader.XmlResolver = Nothing

                Dim Name As String
                Dim NodeType As String
                Dim Value As String
                Dim lookupType As String
                Dim done As Boolean
                Dim index As Integer
                Dim inCompany As Boolean

                ' These four reads assume exactly the layout CreateXmlGeneralData writes:
                ' declaration, root, AvalaraData, then URL, with whitespace nodes skipped.
                textReader.Read() ' go to first node
                textReader.Read() ' read in AvaTaxForSage50 node
                textReader.Read() ' read in AvalaraData node
                textReader.Read() ' read in URL node

                ' ReadElementString needs the current element to have the given name, and it moves
                ' past that element's end tag. The names must therefore follow the writer's order
                ' exactly; a missing or reordered element throws, and control goes to the outer
                ' Catch.
                gblAvalaraURL = textReader.ReadElementString("URL")
                gblAvalaraAccount = textReader.ReadElementString("Account")
                gblAvalaraKey = textReader.ReadElementString("Key")
                gblAvalaraKey = myTripleDES.Decrypt(myTripleDES.HexToBytes(gblAvalaraKey))
                gblAvalaraUsername = textReader.ReadElementString("Username")
                gblAvalaraPassword = textReader.ReadElementString("Password")
                gblAvalaraPassword = myTripleDES.Decrypt(myTripleDES.HexToBytes(gblAvalaraPassword))
                ' A stored timeout of 0 is replaced by 100, so 0 never reaches the globals as a
                ' timeout.
                gblAvaTaxRequestTimeout = textReader.ReadElementString("AvaTaxRequestTimeout")
                If gblAvaTaxRequestTimeout = 0 Then
                    gblAvaTaxRequestTimeout = 100
                End If
                gblDisableWarningMessages = textReader.ReadElementString("DisableWarningMessages")
                gblEnableLogging = textReader.ReadElementString("EnableLogging")

                ' A file without these two trailing elements throws here. The nested Catch then
                ' gives AutoUpdate False and ShowAutoUpdateResults True, and reading carries on.
                Try
                    gblAutoUpdate = textReader.ReadElementString("AutoUpdate")
                    gblShowAutoUpdateResults = textReader.ReadElementString("ShowAutoUpdateResults")
                Catch ex As Exception
                    gblAutoUpdate = False
                    gblShowAutoUpdateResults = True
                End Try

                ' After the last ReadElementString the reader sits on the AvalaraData end tag, so
                ' three reads reach the count's text node.
                textReader.Read() ' go to the Sage50Data node
                textReader.Read() ' goto the NumberOfCompanyRecords node
                textReader.Read() ' the number of records should be here
                If textReader.HasValue Then
                    ' A non-numeric count throws into the outer Catch. An empty
                    ' NumberOfCompanyRecords element has no value and counts as 0.
                    gblNumberOfCompanyLookupRecords = CInt(textReader.Value)
                Else
                    gblNumberOfCompanyLookupRecords = 0
                End If
                ' Moves onto the count's end tag; each company pass then does its own Read to
                ' reach the next Company start tag.
                textReader.Read() ' goto the next node

                Name = ""
                NodeType = ""
                Value = ""
                done = False
                lookupType = ""
                ' Index 0 stays the selected index when no record has Selected set to True.
                gblCompanySelectedIndex = 0

                'Loop through all Company Records
                If gblNumberOfCompanyLookupRecords > 0 Then

                    ' ReDim without Preserve replaces the array; a count of 3 gives slots 0 to 2.
                    ' With a count of 0 the array is left as it was.
                    ReDim gblCompanyLookup(gblNumberOfCompanyLookupRecords - 1)

                    For index = 0 To gblNumberOfCompanyLookupRecords - 1

                        done = False

                        ' Defaults are needed because an empty child element yields no Text node,
                        ' so its field would otherwise keep nothing at all.
                        gblCompanyLookup(index).CompanyPath = ""
                        gblCompanyLookup(index).CompanyName = ""
                        gblCompanyLookup(index).CompanyVersion = ""
                        gblCompanyLookup(index).CompanyCode = ""
                        gblCompanyLookup(index).Selected = False
                        gblCompanyLookup(index).LastTimestamp = #1/1/1940#

                        inCompany = False

                        ' One pass per record: nodes are read until this record's Company end tag.
                        ' If the file ends early, EOF stops the pass, and every later pass exits
                        ' at once, leaving those slots at their defaults.
                        Do While done = False

                            textReader.Read()

                            If textReader.EOF = True Then
                                done = True
                                Exit Do
                            End If

                            Name = textReader.Name
                            NodeType = textReader.NodeType.ToString()

                            If textReader.HasValue Then
                                Value = textReader.Value
                            Else
                                Value = ""
                            End If

                            If Name = "Company" And NodeType = "EndElement" Then
                                done = True
                                inCompany = False
                            ElseIf Name = "Company" And NodeType = "Element" Then
                                inCompany = True
                            Else
                                ' lookupType remembers the last child element name so the Text
                                ' node that follows can be routed. For example, <Code>X1</Code>
                                ' gives Element "Code" and then Text "X1", and "X1" goes to
                                ' CompanyCode.
                                If inCompany = True And NodeType = "Element" Then
                                    lookupType = Name
                                ElseIf inCompany = True And NodeType = "Text" Then
                                    If lookupType = "Path" Then
                                        gblCompanyLookup(index).CompanyPath = Value
                                    ElseIf lookupType = "Name" Then
                                        gblCompanyLookup(index).CompanyName = Value
                                    ElseIf lookupType = "Version" Then
                                        gblCompanyLookup(index).CompanyVersion = Value
                                    ElseIf lookupType = "Code" Then
                                        gblCompanyLookup(index).CompanyCode = Value
                                    ElseIf lookupType = "Selected" Then
                                        ' CBool accepts the "True" and "False" text that
                                        ' Boolean.ToString writes in CreateXmlGeneralData.
                                        gblCompanyLookup(index).Selected = CBool(Value)
                                    ElseIf lookupType = "LastTimestamp" Then
                                        ' CDate parses with the current culture, matching the
                                        ' Date.ToString used when the record was written.
                                        gblCompanyLookup(index).LastTimestamp = CDate(Value)
                                    End If
                                End If
                            End If

                        Loop

                        ' When more than one record is marked Selected, the last such record
                        ' supplies the selected company and gblCompanySelectedIndex.
                        If gblCompanyLookup(index).Selected = True Then
                            gblSage50CompanyCode = gblCompanyLookup(index).CompanyCode
                            gblSage50CompanyName = gblCompanyLookup(index).CompanyName
                            gblSage50CompanyPath = gblCompanyLookup(index).CompanyPath
                            gblSage50CompanyVersion = gblCompanyLookup(index).CompanyVersion
                            gblSage50LastTimestamp = gblCompanyLookup(index).LastTimestamp
                            gblCompanySelectedIndex = index
                        End If

                    Next index
                End If

                ' Steps past the Sage50Data end tag before looking for ship options.
                textReader.Read()

                Dim lookupElement As Boolean = False
                Dim done3 As Boolean = False

                'read ship methods
                lookupElement = False
                done3 = False
                ' Ship options live in their own file (ReadXMLShipOptions). A slot with no
                ' ShipOption in this file keeps the method and tax code it holds.
                For index = 0 To 9
                    ' The slot starts as the loop index, but an Index value in the record replaces
                    ' it. A record with Index 4 fills gblShipOptions(4), whatever its position.
                    Dim lineIndex As Integer = index
                    done3 = False
                    Do While done3 = False
                        textReader.Read()
                        If textReader.EOF = True Then
                            done3 = True
                            Exit Do
                        End If

                        Name = textReader.Name
                        NodeType = textReader.NodeType.ToString()
                        If textReader.HasValue Then
                            Value = textReader.Value
                        Else
                            Value = ""
                        End If
                        If Name = "ShipOption" And NodeType = "EndElement" Then
                            done3 = True
                            lookupElement = False
                        ElseIf Name = "ShipOption" And NodeType = "Element" Then
                            lookupElement = True
                        Else
                            If lookupElement = True And NodeType = "Element" Then
                                lookupType = Name
                            ElseIf lookupElement = True And NodeType = "Text" Then
                                If lookupType = "Index" Then
                                    lineIndex = CInt(Value)
                                ElseIf lookupType = "ShipMethod" Then
                                    gblShipOptions(lineIndex).ShipMethod = Value
                                ElseIf lookupType = "TaxCode" Then
                                    gblShipOptions(lineIndex).TaxCode = Value
                                End If
                            End If

                        End If
                    Loop
                Next index

                ' Reached only on the success path.
                textReader.Close()

            Else

                ' No data file under either name: ship methods come from GetShipMethods, each of
                ' the ten slots gets tax code "FR", and the new file is written from the current
                ' globals.
                GetShipMethods()

                For index = 0 To 9
                    gblShipOptions(index).TaxCode = "FR"
                Next index

                'File doesn't exist.  Create new data.
                CreateXmlGeneralData()
            End If
        Catch ex As Exception
            MsgBox("Could not read " & GeneralDataFilename & ": " & ex.Message)
            ' The file is rewritten from the globals as they stand, including any values read
            ' before the failure.
            CreateXmlGeneralData()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the general data file from the globals, replacing any existing file. The element
    ''' order here must stay in step with the ReadElementString sequence in ReadXMLGeneralData.
    ''' </summary>
    Friend Sub CreateXmlGeneralData()

        Dim myTripleDES As New TripleDES

        Try
            ' A Nothing encoding makes the writer use UTF-8.
            Dim myXMLWriter As New Xml.XmlTextWriter(Data_Path() + "\" & GeneralDataFilename, Nothing)

            myXMLWriter.WriteStartDocument()
            myXMLWriter.WriteStartElement("AvaTaxForSage50")

                myXMLWriter.WriteStartElement("AvalaraData", "")
                    myXMLWriter.WriteStartElement("URL", "")
                    myXMLWriter.WriteString(gblAvalaraURL)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("Account", "")
                    myXMLWriter.WriteString(gblAvalaraAccount)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("Key", "")
                    ' Key and Password are encrypted and then hex-encoded; URL, Account and
                    ' Username are written as plain text.
                    myXMLWriter.WriteString(myTripleDES.BytesToHex(myTripleDES.Encrypt(gblAvalaraKey)))
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("Username", "")
                    myXMLWriter.WriteString(gblAvalaraUsername)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("Password", "")
                    myXMLWriter.WriteString(myTripleDES.BytesToHex(myTripleDES.Encrypt(gblAvalaraPassword)))
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("AvaTaxRequestTimeout", "")
                    myXMLWriter.WriteString(gblAvaTaxRequestTimeout.ToString)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("DisableWarningMessages", "")
                    myXMLWriter.WriteString(gblDisableWarningMessages.ToString)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("EnableLogging", "")
                    myXMLWriter.WriteString(gblEnableLogging.ToString)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("AutoUpdate", "")
                    myXMLWriter.WriteString(gblAutoUpdate.ToString)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("ShowAutoUpdateResults", "")
                    myXMLWriter.WriteString(gblShowAutoUpdateResults.ToString)
                    myXMLWriter.WriteEndElement()
                myXMLWriter.WriteEndElement()

                myXMLWriter.WriteStartElement("Sage50Data", "")

                    myXMLWriter.WriteStartElement("NumberOfCompanyRecords", "")
                    ' WriteValue writes the count as text; ReadXMLGeneralData reads it back from
                    ' the element's text node with CInt.
                    myXMLWriter.WriteValue(gblNumberOfCompanyLookupRecords)
                    myXMLWriter.WriteEndElement()

                    ' Each company becomes a Company element with six children in fixed order, and
                    ' the reader routes them by element name.
                    If gblNumberOfCompanyLookupRecords > 0 Then

                        For index As Integer = 0 To gblNumberOfCompanyLookupRecords - 1

                            myXMLWriter.WriteStartElement("Company", "")
                            myXMLWriter.WriteStartElement("Path", "")
                            myXMLWriter.WriteString(gblCompanyLookup(index).CompanyPath)
                            myXMLWriter.WriteEndElement()
                            myXMLWriter.WriteStartElement("Name", "")
                            myXMLWriter.WriteString(gblCompanyLookup(index).CompanyName)
                            myXMLWriter.WriteEndElement()
                            myXMLWriter.WriteStartElement("Version", "")
                            myXMLWriter.WriteString(gblCompanyLookup(index).CompanyVersion)
                            myXMLWriter.WriteEndElement()
                            myXMLWriter.WriteStartElement("Code", "")
                            myXMLWriter.WriteString(gblCompanyLookup(index).CompanyCode)
                            myXMLWriter.WriteEndElement()
                            myXMLWriter.WriteStartElement("Selected", "")
                            myXMLWriter.WriteString(gblCompanyLookup(index).Selected.ToString)
                            myXMLWriter.WriteEndElement()
                            myXMLWriter.WriteStartElement("LastTimestamp", "")
                            ' Written with the current culture's date format, which the CDate in
                            ' the reader expects.
                            myXMLWriter.WriteString(gblCompanyLookup(index).LastTimestamp.ToString)
                            myXMLWriter.WriteEndElement()

                            myXMLWriter.WriteEndElement()

                        Next index

                    End If


                ' Closes Sage50Data. No ship options are written into this file.
                myXMLWriter.WriteEndElement()

                myXMLWriter.WriteEndDocument()
                myXMLWriter.Close()
                myXMLWriter = Nothing

        Catch ex As Exception
            MsgBox("Could not create " & GeneralDataFilename & ": " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' File.Delete does not fail when the file is absent. If CreateXmlGeneralData then fails, it
    ''' reports the failure itself, the file stays absent, and the next ReadXMLGeneralData falls to
    ''' its new-data branch.
    ''' </summary>
    Friend Sub UpdateXmlGeneralData()

        Try
            File.Delete(Data_Path() + "\" & GeneralDataFilename)
            CreateXmlGeneralData()
        Catch ex As Exception
            MsgBox("Error in UpdateXmlData: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills gblAvaTaxTaxCodes and its count from the tax code file. The company folder's copy is
    ''' used first, and the Data_Path copy is the fallback. When neither exists, the globals are
    ''' left unchanged.
    ''' </summary>
    Friend Sub ReadXMLTaxCodes()

        Try

            If gblSage50CompanyPath = "" Then
                Exit Sub
            End If

            Dim textReader As Xml.XmlTextReader

            ' A company copy, once written by CreateXmlTaxCodes, hides the Data_Path copy from
            ' this routine.
            If File.Exists(gblSage50CompanyPath + "\" & AvaTaxTaxCodeFilename) = True Then
                textReader = New Xml.XmlTextReader(gblSage50CompanyPath + "\" & AvaTaxTaxCodeFilename)
            ElseIf File.Exists(Data_Path() + "\" & AvaTaxTaxCodeFilename) = True Then
                textReader = New Xml.XmlTextReader(Data_Path() + "\" & AvaTaxTaxCodeFilename)
            Else
                Exit Sub
            End If

            textReader.WhitespaceHandling = Xml.WhitespaceHandling.None
            textReader.XmlResolver = Nothing

            Dim Name As String
            Dim NodeType As String
            Dim Value As String
            Dim lookupType As Boolean
            Dim done As Boolean
            Dim index As Integer

            ' Declaration, root, count element and count text, in the layout CreateXmlTaxCodes
            ' writes.
            textReader.Read() ' go to first node
            textReader.Read() ' read in root node
            textReader.Read() ' read in NumberOfTaxCodeRecords node
            textReader.Read() ' read in the number of records
            If textReader.HasValue Then
                gblNumberOfAvaTaxTaxCodeRecords = CInt(textReader.Value)
            Else
                gblNumberOfAvaTaxTaxCodeRecords = 0
                textReader.Close()
                ' Only the company's copy is written again. UpdateXmlTaxCodes reads the list once
                ' more first, so a Data_Path copy without a count would bring the read back here.
                If File.Exists(gblSage50CompanyPath + "\" & AvaTaxTaxCodeFilename) Then UpdateXmlTaxCodes()
                Exit Sub
            End If

            Name = ""
            NodeType = ""
            Value = ""
            done = False
            lookupType = False

            'Loop through all Tax Code Records
            If gblNumberOfAvaTaxTaxCodeRecords > 0 Then

                ' Count 5 gives slots 0 to 4. The array is replaced, so a field whose element is
                ' empty ends up with nothing assigned.
                ReDim gblAvaTaxTaxCodes(gblNumberOfAvaTaxTaxCodeRecords - 1)

                For index = 0 To gblNumberOfAvaTaxTaxCodeRecords - 1

                    done = False
                    lookupType = False

                    ' Holds the name of the last child element seen, not a tax code; it is reset
                    ' for each record so one record's name cannot route text into the next.
                    Dim isTaxCode As String = ""

                    Do While done = False

                        textReader.Read()

                        If textReader.EOF = True Then
                            done = True
                            Exit Do
                        End If

                        Name = textReader.Name
                        NodeType = textReader.NodeType.ToString()

                        If textReader.HasValue Then
                            Value = textReader.Value
                        Else
                            Value = ""
                        End If

                        ' A record ends at its TaxCodeRecord end tag; EOF ends every remaining
                        ' pass with those slots left unfilled.
                        If Name = "TaxCodeRecord" And NodeType = "EndElement" Then
                            done = True
                            lookupType = False
                        ElseIf Name = "TaxCodeRecord" And NodeType = "Element" Then
                            lookupType = True
                        Else
                            If lookupType = True And NodeType = "Element" Then
                                isTaxCode = Name
                            ElseIf lookupType = True And NodeType = "Text" Then
                                If isTaxCode = "TaxCode" Then
                                    gblAvaTaxTaxCodes(index).TaxCode = Value
                                ElseIf isTaxCode = "Description" Then
                                    gblAvaTaxTaxCodes(index).Description = Value
                                End If
                            End If
                        End If

                    Loop

                Next index

            End If

            textReader.Close()

        Catch ex As Exception
            MsgBox("Could not read " & AvaTaxTaxCodeFilename & ": " & ex.Message)
            CreateXmlGeneralData()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the tax code list to the company folder only, never to Data_Path, as a count followed
    ''' by one TaxCodeRecord per entry.
    ''' </summary>
    Friend Sub CreateXmlTaxCodes()

        Try
            Dim myXMLWriter As New Xml.XmlTextWriter(gblSage50CompanyPath + "\" & AvaTaxTaxCodeFilename, Nothing)

            myXMLWriter.WriteStartDocument()
            myXMLWriter.WriteStartElement("AvaTaxTaxCodes")

            myXMLWriter.WriteStartElement("NumberOfTaxCodeRecords", "")
            myXMLWriter.WriteValue(gblNumberOfAvaTaxTaxCodeRecords)
            myXMLWriter.WriteEndElement()

            If gblNumberOfAvaTaxTaxCodeRecords > 0 Then

                For index As Integer = 0 To gblNumberOfAvaTaxTaxCodeRecords - 1

                    myXMLWriter.WriteStartElement("TaxCodeRecord", "")

                    myXMLWriter.WriteStartElement("TaxCode", "")
                    myXMLWriter.WriteString(gblAvaTaxTaxCodes(index).TaxCode)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("Description", "")
                    myXMLWriter.WriteString(gblAvaTaxTaxCodes(index).Description)
                    myXMLWriter.WriteEndElement()

                    myXMLWriter.WriteEndElement()

                Next index
            End If

            myXMLWriter.WriteEndElement()

            myXMLWriter.WriteEndDocument()
            myXMLWriter.Close()
            myXMLWriter = Nothing

        Catch ex As Exception
            MsgBox("Could not create " & AvaTaxTaxCodeFilename & ": " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the company copy of the tax code file with the current list. For example, with a
    ''' count of 0 the company copy is deleted first, so ReadXMLTaxCodes falls back to the Data_Path
    ''' copy and loads it. CreateXmlTaxCodes then writes that list into the company folder. When no
    ''' Data_Path copy exists either, a file with a count of 0 is written.
    ''' </summary>
    Friend Sub UpdateXmlTaxCodes()

        Try
            If File.Exists(gblSage50CompanyPath & "\" & AvaTaxTaxCodeFilename) Then
                File.Delete(gblSage50CompanyPath + "\" & AvaTaxTaxCodeFilename)
            End If
            If gblNumberOfAvaTaxTaxCodeRecords = 0 Then
                ReadXMLTaxCodes()
            End If
            CreateXmlTaxCodes()

        Catch ex As Exception
            MsgBox("Error in UpdateXmlTaxCodes: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads item tax codes from the company folder. When the file is missing, BuildTaxCodeItems
    ''' runs and its result is saved, so later reads find a file.
    ''' </summary>
    Friend Sub ReadXMLItemTaxCodes()

        If gblSage50CompanyPath <> "" Then
            Try

                If File.Exists(gblSage50CompanyPath + "\" & ItemTaxCodeFilename) Then
                    Dim textReader As New Xml.XmlTextReader(gblSage50CompanyPath + "\" & ItemTaxCodeFilename)
                    textReader.WhitespaceHandling = Xml.WhitespaceHandling.None
                    textReader.XmlResolver = Nothing

                    Dim Name As String
                    Dim NodeType As String
                    Dim Value As String
                    Dim lookupType As Boolean
                    Dim done As Boolean
                    Dim index As Integer

                    textReader.Read() ' go to first node
                    textReader.Read() ' read in root node
                    textReader.Read() ' read in NumberOfItemTaxCodeRecords node
                    textReader.Read() ' read in the number of records
                    ' A missing count is taken as 0; unlike ReadXMLTaxCodes, nothing is rewritten
                    ' and the file is simply closed.
                    If textReader.HasValue Then
                        gblNumberOfItemTaxCodeRecords = CInt(textReader.Value)
                    Else
                        gblNumberOfItemTaxCodeRecords = 0
                    End If

                    Name = ""
                    NodeType = ""
                    Value = ""
                    done = False
                    lookupType = False

                    'Loop through all Item Tax Codes
                    If gblNumberOfItemTaxCodeRecords > 0 Then

                        ' The array is replaced only when the count is above 0; a count of 0
                        ' leaves the earlier contents in place.
                        ReDim gblItemTaxCodes(gblNumberOfItemTaxCodeRecords - 1)

                        For index = 0 To gblNumberOfItemTaxCodeRecords - 1

                            done = False
                            lookupType = False

                            Dim isTaxCodeRecord As String = ""

                            Do While done = False

                                textReader.Read()

                                If textReader.EOF = True Then
                                    done = True
                                    Exit Do
                                End If

                                Name = textReader.Name
                                NodeType = textReader.NodeType.ToString()

                                If textReader.HasValue Then
                                    Value = textReader.Value
                                Else
                                    Value = ""
                                End If

                                ' Same per-record scan as the tax code reader: the record end tag
                                ' closes a pass, and the remembered element name routes each Text
                                ' node to ItemID or TaxCode.
                                If Name = "ItemTaxCodeRecord" And NodeType = "EndElement" Then
                                    done = True
                                    lookupType = False
                                ElseIf Name = "ItemTaxCodeRecord" And NodeType = "Element" Then
                                    lookupType = True
                                Else
                                    If lookupType = True And NodeType = "Element" Then
                                        isTaxCodeRecord = Name
                                    ElseIf lookupType = True And NodeType = "Text" Then
                                        If isTaxCodeRecord = "ItemID" Then
                                            gblItemTaxCodes(index).ItemID = Value
                                        ElseIf isTaxCodeRecord = "TaxCode" Then
                                            gblItemTaxCodes(index).TaxCode = Value
                                        End If
                                    End If
                                End If

                            Loop

                        Next index

                    End If

                    textReader.Close()

                Else
                    'File Does not exist.  We build the tax codes.
                    BuildTaxCodeItems()
                    ' Written from whatever the globals hold after BuildTaxCodeItems.
                    CreateXmlItemTaxCodes()
                End If


            Catch ex As Exception
                MsgBox("Could not read " & ItemTaxCodeFilename & ": " & ex.Message)
                ' A read failure rewrites the file from the current globals, which may hold
                ' records read before the failure.
                CreateXmlItemTaxCodes()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes a count and then one ItemTaxCodeRecord per entry, with ItemID and TaxCode, in the
    ''' layout ReadXMLItemTaxCodes expects.
    ''' </summary>
    Friend Sub CreateXmlItemTaxCodes()

        If gblSage50CompanyPath <> "" Then
            Try
                Dim myXMLWriter As New Xml.XmlTextWriter(gblSage50CompanyPath + "\" & ItemTaxCodeFilename, Nothing)

                myXMLWriter.WriteStartDocument()
                myXMLWriter.WriteStartElement("AvaTaxItemTaxCodes")

                myXMLWriter.WriteStartElement("NumberOfItemTaxCodeRecords", "")
                    myXMLWriter.WriteValue(gblNumberOfItemTaxCodeRecords)
                myXMLWriter.WriteEndElement()

                If gblNumberOfItemTaxCodeRecords > 0 Then

                    For index As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1

                        myXMLWriter.WriteStartElement("ItemTaxCodeRecord", "")

                            myXMLWriter.WriteStartElement("ItemID", "")
                                myXMLWriter.WriteString(gblItemTaxCodes(index).ItemID)
                            myXMLWriter.WriteEndElement()

                            myXMLWriter.WriteStartElement("TaxCode", "")
                                myXMLWriter.WriteString(gblItemTaxCodes(index).TaxCode)
                            myXMLWriter.WriteEndElement()

                        myXMLWriter.WriteEndElement()

                    Next index
                End If

                myXMLWriter.WriteEndElement()

                myXMLWriter.WriteEndDocument()
                myXMLWriter.Close()
                myXMLWriter = Nothing

            Catch ex As Exception
                MsgBox("Could not create " & AvaTaxTaxCodeFilename & ": " & ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Delete and recreate; with no company path selected, nothing happens.
    ''' </summary>
    Friend Sub UpdateXmlItemTaxCodes()

        If gblSage50CompanyPath <> "" Then
            Try
                File.Delete(gblSage50CompanyPath + "\" & ItemTaxCodeFilename)

                CreateXmlItemTaxCodes()
            Catch ex As Exception
                MsgBox("Error in UpdateXmlItemTaxCodes: " & ex.Message)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Loads each customer's ID, entity use code and code description from the company folder. When
    ''' the file is missing, BuildCustomerEntityUseCodes runs and the result is saved.
    ''' </summary>
    Friend Sub ReadXMLCustomerEntityUseCodes()

        If gblSage50CompanyPath <> "" Then
            Try

                If File.Exists(gblSage50CompanyPath + "\" & CustomerEntityUseCodesFilename) Then
                    Dim textReader As New Xml.XmlTextReader(gblSage50CompanyPath + "\" & CustomerEntityUseCodesFilename)
                    textReader.WhitespaceHandling = Xml.WhitespaceHandling.None
                    textReader.XmlResolver = Nothing

                    Dim Name As String
                    Dim NodeType As String
                    Dim Value As String
                    Dim lookupType As Boolean
                    Dim done As Boolean
                    Dim index As Integer

                    textReader.Read() ' go to first node
                    textReader.Read() ' read in root node
                    ' Declaration, root, count element and count text, in the layout
                    ' CreateXmlCustomerEntityUseCodes writes.
                    textReader.Read() ' read in NumberOfCustomerRecords node
                    textReader.Read() ' read in the number of records
                    If textReader.HasValue Then
                        gblNumberOfCustomerRecords = CInt(textReader.Value)
                    Else
                        gblNumberOfCustomerRecords = 0
                    End If

                    Name = ""
                    NodeType = ""
                    Value = ""
                    done = False
                    lookupType = False

                    'Loop through all Customer Records
                    If gblNumberOfCustomerRecords > 0 Then

                        ' A count of 2 gives slots 0 and 1. A count of 0 leaves gblCustomers as it
                        ' was, while gblNumberOfCustomerRecords becomes 0.
                        ReDim gblCustomers(gblNumberOfCustomerRecords - 1)

                        For index = 0 To gblNumberOfCustomerRecords - 1

                            done = False
                            lookupType = False

                            Dim isCustomerRecord As String = ""

                            Do While done = False

                                textReader.Read()

                                If textReader.EOF = True Then
                                    done = True
                                    Exit Do
                                End If

                                Name = textReader.Name
                                NodeType = textReader.NodeType.ToString()

                                If textReader.HasValue Then
                                    Value = textReader.Value
                                Else
                                    Value = ""
                                End If

                                If Name = "CustomerRecord" And NodeType = "EndElement" Then
                                    done = True
                                    lookupType = False
                                ElseIf Name = "CustomerRecord" And NodeType = "Element" Then
                                    lookupType = True
                                Else
                                    If lookupType = True And NodeType = "Element" Then
                                        ' The last element name inside CustomerRecord picks which
                                        ' of the three fields receives the next Text node. Any
                                        ' other element name is read and ignored.
                                        isCustomerRecord = Name
                                    ElseIf lookupType = True And NodeType = "Text" Then
                                        If isCustomerRecord = "CustomerID" Then
                                            gblCustomers(index).CustomerID = Value
                                        ElseIf isCustomerRecord = "EntityUseCode" Then
                                            gblCustomers(index).EntityUseCode = Value
                                        ElseIf isCustomerRecord = "CodeDescription" Then
                                            gblCustomers(index).CodeDescription = Value
                                        End If
                                    End If
                                End If

                            Loop

                        Next index

                    End If

                    textReader.Close()

                Else
                    'File Does not exist.  We build the Customer Entity Type Codes
                    BuildCustomerEntityUseCodes()
                    ' The new file holds whatever BuildCustomerEntityUseCodes left in the globals.
                    CreateXmlCustomerEntityUseCodes()
                End If


            Catch ex As Exception
                MsgBox("Could not read " & CustomerEntityUseCodesFilename & ": " & ex.Message)
                ' A read failure rewrites the file from the current globals.
                CreateXmlCustomerEntityUseCodes()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes a count and then one CustomerRecord per entry with its three children, in the order
    ''' the reader's field routing expects.
    ''' </summary>
    Friend Sub CreateXmlCustomerEntityUseCodes()

        If gblSage50CompanyPath <> "" Then

            Try
                Dim myXMLWriter As New Xml.XmlTextWriter(gblSage50CompanyPath + "\" & CustomerEntityUseCodesFilename, Nothing)

                myXMLWriter.WriteStartDocument()
                myXMLWriter.WriteStartElement("AvaTaxCustomerEntityUseCodes")

                myXMLWriter.WriteStartElement("NumberOfCustomerRecords", "")
                myXMLWriter.WriteValue(gblNumberOfCustomerRecords)
                myXMLWriter.WriteEndElement()

                If gblNumberOfCustomerRecords > 0 Then

                    For index As Integer = 0 To gblNumberOfCustomerRecords - 1

                        myXMLWriter.WriteStartElement("CustomerRecord", "")

                        myXMLWriter.WriteStartElement("CustomerID", "")
                        myXMLWriter.WriteString(gblCustomers(index).CustomerID)
                        myXMLWriter.WriteEndElement()

                        myXMLWriter.WriteStartElement("EntityUseCode", "")
                        myXMLWriter.WriteString(gblCustomers(index).EntityUseCode)
                        myXMLWriter.WriteEndElement()

                        myXMLWriter.WriteStartElement("CodeDescription", "")
                        myXMLWriter.WriteString(gblCustomers(index).CodeDescription)
                        myXMLWriter.WriteEndElement()

                        myXMLWriter.WriteEndElement()

                    Next index
                End If

                myXMLWriter.WriteEndElement()

                myXMLWriter.WriteEndDocument()
                myXMLWriter.Close()
                myXMLWriter = Nothing

            Catch ex As Exception
                MsgBox("Could not create " & CustomerEntityUseCodesFilename & ": " & ex.Message)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Delete and recreate; with no company path selected, nothing happens.
    ''' </summary>
    Friend Sub UpdateXmlCustomerEntityUseCodes()

        If gblSage50CompanyPath <> "" Then

            Try
                File.Delete(gblSage50CompanyPath + "\" & CustomerEntityUseCodesFilename)

                CreateXmlCustomerEntityUseCodes()
            Catch ex As Exception
                MsgBox("Error in UpdateXmlCustomerEntityUseCodes: " & ex.Message)
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Loads the ten ship option slots from the company folder. When the file is missing, the slots
    ''' are filled from GetShipMethods with tax code "FR", and the file is written.
    ''' </summary>
    Friend Sub ReadXMLShipOptions()

        If gblSage50CompanyPath <> "" Then
            Try

                If File.Exists(gblSage50CompanyPath & "\" & ShipOptionFilename) Then
                    Dim textReader As New Xml.XmlTextReader(gblSage50CompanyPath + "\" & ShipOptionFilename)
                    textReader.WhitespaceHandling = Xml.WhitespaceHandling.None
                    textReader.XmlResolver = Nothing

                    Dim Name As String = ""
                    Dim NodeType As String = ""
                    Dim Value As String = ""
                    Dim lookupType As String = ""
                    Dim index As Integer

                    ' With no count element in this file, the reader moves straight from the root
                    ' into the ShipOption records.
                    textReader.Read() ' go to first node
                    textReader.Read() ' read in root node

                    Dim lookupElement As Boolean = False
                    Dim done3 As Boolean = False

                    'read ship methods
                    done3 = False
                    ' Exactly ten slots are handled, so gblShipOptions must hold indexes 0 to 9.
                    For index = 0 To 9
                        ' Each pass clears the slot for its own loop index before reading. A
                        ' record whose Index is higher than its position is therefore cleared
                        ' again in a later pass. Values survive only when records come in Index
                        ' order 0 to 9, which is how CreateXmlShipOptions writes them.
                        gblShipOptions(index).ShipMethod = ""
                        gblShipOptions(index).TaxCode = ""
                        Dim lineIndex As Integer = index
                        done3 = False
                        Do While done3 = False
                            textReader.Read()
                            ' If the file holds fewer than ten records, each remaining pass hits
                            ' EOF at once, and those slots stay empty.
                            If textReader.EOF = True Then
                                done3 = True
                                Exit Do
                            End If

                            Name = textReader.Name
                            NodeType = textReader.NodeType.ToString()
                            If textReader.HasValue Then
                                Value = textReader.Value
                            Else
                                Value = ""
                            End If
                            If Name = "ShipOption" And NodeType = "EndElement" Then
                                done3 = True
                                lookupElement = False
                            ElseIf Name = "ShipOption" And NodeType = "Element" Then
                                lookupElement = True
                            Else
                                If lookupElement = True And NodeType = "Element" Then
                                    lookupType = Name
                                ElseIf lookupElement = True And NodeType = "Text" Then
                                    If lookupType = "Index" Then
                                        ' CInt throws on a non-numeric Index, which sends control
                                        ' to the Catch and a rewrite of the file.
                                        lineIndex = CInt(Value)
                                    ElseIf lookupType = "ShipMethod" Then
                                        gblShipOptions(lineIndex).ShipMethod = Value
                                    ElseIf lookupType = "TaxCode" Then
                                        gblShipOptions(lineIndex).TaxCode = Value
                                    End If
                                End If

                            End If
                        Loop
                    Next index

                    textReader.Close()

                Else

                    GetShipMethods()

                    For index = 0 To 9
                        ' Every slot gets the same tax code until it is changed and saved.
                        gblShipOptions(index).TaxCode = "FR"
                    Next index

                    'File doesn't exist.  Create new data.
                    CreateXmlShipOptions()

                End If
            Catch ex As Exception
                MsgBox("Could not read " & ShipOptionFilename & ": " & ex.Message)
                ' Rewrites the file from the slots as they stand, including any slots already
                ' cleared or read.
                CreateXmlShipOptions()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Always writes ten ShipOption records, with Index 0 to 9 as text, so ReadXMLShipOptions maps
    ''' each record back to its slot.
    ''' </summary>
    Friend Sub CreateXmlShipOptions()

        If gblSage50CompanyPath <> "" Then
            Try
                Dim myXMLWriter As New Xml.XmlTextWriter(gblSage50CompanyPath + "\" & ShipOptionFilename, Nothing)

                myXMLWriter.WriteStartDocument()
                myXMLWriter.WriteStartElement("ShipOptions", "")
                For index As Integer = 0 To 9
                    myXMLWriter.WriteStartElement("ShipOption", "")
                    myXMLWriter.WriteStartElement("Index", "")
                    myXMLWriter.WriteString(index.ToString)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("ShipMethod", gblShipOptions(index).ShipMethod)
                    myXMLWriter.WriteString(gblShipOptions(index).ShipMethod)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteStartElement("TaxCode", gblShipOptions(index).TaxCode)
                    myXMLWriter.WriteString(gblShipOptions(index).TaxCode)
                    myXMLWriter.WriteEndElement()
                    myXMLWriter.WriteEndElement()
                Next index
                myXMLWriter.WriteEndElement()

                myXMLWriter.WriteEndDocument()
                myXMLWriter.Close()
                myXMLWriter = Nothing

            Catch ex As Exception
                MsgBox("Could not create " & ShipOptionFilename & ": " & ex.Message)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Delete and recreate; with no company path selected, nothing happens.
    ''' </summary>
    Friend Sub UpdateXmlShipOptions()

        If gblSage50CompanyPath <> "" Then
            Try
                File.Delete(gblSage50CompanyPath + "\" & ShipOptionFilename)

                CreateXmlShipOptions()
            Catch ex As Exception
                MsgBox("Error in UpdateXmlShipOptions: " & ex.Message)
            End Try
        End If

    End Sub

End Module
End Namespace
