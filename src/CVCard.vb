Namespace Global.VCardConverter.VCardConverterShared

    ''' <summary>
    ''' The module's converter between the contacts of an Outlook folder and vCard files, of
    ''' version 2.1 or 3.0, or CSV files (through CSVConvert). It reads the settings as UC1's Apply
    ''' writes them, under m_section.
    ''' </summary>
    Public Class CVCard

        ''' <summary>
        ''' Outlook, as the host hands it on.
        ''' </summary>
        Public olApp As Outlook.Application

        ''' <summary>
        ''' The module's language strings, for the texts of the messages.
        ''' </summary>
        Public LangStrings As Dictionary(Of String, String)

        ''' <summary>
        ''' Outlook's version, written into the PRODID line of each card.
        ''' </summary>
        Public OutlookVersion As String = ""

        ' The birthday of a contact that has none, as in Outlook.
        Private Shared ReadOnly NoDate As Date = #1/1/4501#

        ' The CSV columns, named as Outlook's own CSV export names them, and the contact
        ' properties they hold.
        Private Shared ReadOnly CsvColumns As String() = {"First Name", "Middle Name", "Last Name",
            "Title", "Suffix", "Company", "Department", "Job Title", "Business Street", "Business City",
            "Business State", "Business Postal Code", "Business Country/Region", "Home Street",
            "Home City", "Home State", "Home Postal Code", "Home Country/Region", "Business Phone",
            "Home Phone", "Mobile Phone", "Business Fax", "E-mail Address", "E-mail 2 Address",
            "E-mail 3 Address", "Web Page", "Birthday", "Notes"}
        Private Shared ReadOnly CsvProperties As String() = {"FirstName", "MiddleName", "LastName",
            "Title", "Suffix", "CompanyName", "Department", "JobTitle", "BusinessAddressStreet",
            "BusinessAddressCity", "BusinessAddressState", "BusinessAddressPostalCode",
            "BusinessAddressCountry", "HomeAddressStreet", "HomeAddressCity", "HomeAddressState",
            "HomeAddressPostalCode", "HomeAddressCountry", "BusinessTelephoneNumber",
            "HomeTelephoneNumber", "MobileTelephoneNumber", "BusinessFaxNumber", "Email1Address",
            "Email2Address", "Email3Address", "WebPage", "Birthday", "Body"}

        ' The address parts of an ADR value from the street on, and the property endings they fill.
        Private Shared ReadOnly AddressParts As String() = {"Street", "City", "State", "PostalCode", "Country"}

        ''' <summary>
        ''' One property of a card: its name, the types its parameters give, in upper case, and its
        ''' value, quoted-printable decoded but still escaped.
        ''' </summary>
        Private Class CardProperty
            Public Name As String
            Public Types As New List(Of String)
            Public Value As String
        End Class

#Region "vCard"

        ''' <summary>
        ''' Adds every card of the file to the folder, or merges it into the contact of the same
        ''' full name when "OverwriteWantedImport" is set, counting on the two labels. A file that
        ''' holds no card is an error.
        ''' </summary>
        Public Function ImportFromFile(fileName As String, importedLabel As Label, updatedLabel As Label, folder As Outlook.MAPIFolder) As Boolean
            Dim cards = ReadCards(ReadText(fileName))
            If cards.Count = 0 Then Throw New InvalidDataException("The file holds no vCard: " & fileName)
            Dim merge As Boolean = CBool(Setting("OverwriteWantedImport", "True"))
            For Each card In cards
                SaveContact(folder, CardFullName(card), merge, Sub(contact) FillFromCard(contact, card), importedLabel, updatedLabel)
            Next
            Return True
        End Function

        ''' <summary>
        ''' Writes each contact of the folder to "&lt;full name&gt;.vcf" in the directory: vCard 3.0,
        ''' or 2.1 when "OlderVersionWanted" is set. An existing file is overwritten only when
        ''' "OverwriteWanted" is set; otherwise the card goes to a free name.
        ''' </summary>
        Public Sub ExportVCards(folder As Outlook.MAPIFolder, directoryPath As String)
            If Not DirectoryExists(directoryPath) Then Exit Sub
            Dim version21 As Boolean = CInt(Setting("OlderVersionWanted", "0")) <> 0
            Dim overwrite As Boolean = CBool(Setting("OverwriteWanted", "False"))
            For Each contact In folder.Items.OfType(Of Outlook.ContactItem)()
                WriteText(FreePath(directoryPath, contact.FullName, ".vcf", overwrite), CardText(contact, version21))
            Next
        End Sub

        ''' <summary>
        ''' Every card (BEGIN:VCARD to END:VCARD) of the text: folded lines joined, and
        ''' quoted-printable values joined across their soft line breaks and decoded.
        ''' </summary>
        Private Shared Function ReadCards(text As String) As List(Of List(Of CardProperty))
            Dim cards As New List(Of List(Of CardProperty))
            Dim card As List(Of CardProperty) = Nothing
            Dim lines As String() = text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
            Dim index As Integer = 0
            While index < lines.Length
                Dim line As String = lines(index)
                index += 1
                While index < lines.Length AndAlso (lines(index).StartsWith(" ") OrElse lines(index).StartsWith(vbTab))
                    line &= lines(index).Substring(1)
                    index += 1
                End While
                Dim colon As Integer = line.IndexOf(":"c)
                If colon < 0 Then Continue While

                Dim prop As New CardProperty With {.Value = line.Substring(colon + 1)}
                Dim parameters As String() = line.Substring(0, colon).Split(";"c)
                ' A group prefix ("item1.") is dropped.
                prop.Name = parameters(0).Substring(parameters(0).IndexOf("."c) + 1).Trim().ToUpperInvariant()
                Dim charset As String = "UTF-8"
                Dim quotedPrintable As Boolean = False
                For Each parameter In parameters.Skip(1)
                    ' Both forms: TYPE=WORK,VOICE and ;WORK;VOICE.
                    Dim equals As Integer = parameter.IndexOf("="c)
                    Dim key As String = If(equals < 0, "TYPE", parameter.Substring(0, equals).Trim().ToUpperInvariant())
                    Dim value As String = parameter.Substring(equals + 1).Trim()
                    Select Case key
                        Case "TYPE"
                            prop.Types.AddRange(value.ToUpperInvariant().Split(","c))
                        Case "ENCODING"
                            quotedPrintable = value.ToUpperInvariant() = "QUOTED-PRINTABLE"
                        Case "CHARSET"
                            charset = value
                    End Select
                Next
                If quotedPrintable OrElse prop.Types.Contains("QUOTED-PRINTABLE") Then
                    While prop.Value.EndsWith("=") AndAlso index < lines.Length
                        prop.Value = prop.Value.Substring(0, prop.Value.Length - 1) & lines(index)
                        index += 1
                    End While
                    prop.Value = DecodeQuotedPrintable(prop.Value, Encoding.GetEncoding(charset))
                End If

                Select Case prop.Name
                    Case "BEGIN"
                        If prop.Value.Trim().ToUpperInvariant() = "VCARD" Then card = New List(Of CardProperty)
                    Case "END"
                        If card IsNot Nothing Then cards.Add(card)
                        card = Nothing
                    Case Else
                        If card IsNot Nothing Then card.Add(prop)
                End Select
            End While
            Return cards
        End Function

        Private Shared Function IsVersion30(card As List(Of CardProperty)) As Boolean
            Return Not card.Any(Function(p) p.Name = "VERSION" AndAlso p.Value.Trim() = "2.1")
        End Function

        ''' <summary>
        ''' The components of a value, split at each ";" that is not escaped, and unescaped: in
        ''' 3.0 "\\", "\,", "\;" and "\n"; in 2.1 only "\;".
        ''' </summary>
        Private Shared Function Components(value As String, version30 As Boolean) As List(Of String)
            Dim result As New List(Of String)
            Dim current As New StringBuilder
            Dim index As Integer = 0
            While index < value.Length
                Dim c As Char = value(index)
                If c = "\"c AndAlso index + 1 < value.Length AndAlso (version30 OrElse value(index + 1) = ";"c) Then
                    index += 1
                    current.Append(If(Char.ToLowerInvariant(value(index)) = "n"c, vbCrLf, value(index).ToString()))
                ElseIf c = ";"c Then
                    result.Add(current.ToString())
                    current.Clear()
                Else
                    current.Append(c)
                End If
                index += 1
            End While
            result.Add(current.ToString())
            Return result
        End Function

        Private Shared Function Part(parts As List(Of String), index As Integer) As String
            Return If(index < parts.Count, parts(index), "")
        End Function

        ''' <summary>
        ''' The card's FN, else the first, middle and last name of its N.
        ''' </summary>
        Private Shared Function CardFullName(card As List(Of CardProperty)) As String
            Dim fullName = card.FirstOrDefault(Function(p) p.Name = "FN")
            If fullName IsNot Nothing Then Return String.Join(";", Components(fullName.Value, IsVersion30(card)))
            Dim name = card.FirstOrDefault(Function(p) p.Name = "N")
            If name Is Nothing Then Return ""
            Dim parts = Components(name.Value, IsVersion30(card))
            Return JoinName(Part(parts, 1), Part(parts, 2), Part(parts, 0))
        End Function

        ''' <summary>
        ''' Sets the contact's properties from what the card holds: N, FN, ORG, TITLE, TEL, the
        ''' first three EMAILs, ADR, URL, BDAY and NOTE.
        ''' </summary>
        Private Shared Sub FillFromCard(contact As Outlook.ContactItem, card As List(Of CardProperty))
            Dim version30 As Boolean = IsVersion30(card)
            Dim emails As Integer = 0
            For Each prop In card
                Dim parts = Components(prop.Value, version30)
                Dim text As String = String.Join(";", parts)
                Select Case prop.Name
                    Case "N"
                        contact.LastName = Part(parts, 0)
                        contact.FirstName = Part(parts, 1)
                        contact.MiddleName = Part(parts, 2)
                        contact.Title = Part(parts, 3)
                        contact.Suffix = Part(parts, 4)
                    Case "FN"
                        contact.FullName = text
                    Case "ORG"
                        contact.CompanyName = Part(parts, 0)
                        contact.Department = Part(parts, 1)
                    Case "TITLE"
                        contact.JobTitle = text
                    Case "TEL"
                        If prop.Types.Contains("FAX") Then
                            contact.BusinessFaxNumber = text
                        ElseIf prop.Types.Contains("CELL") Then
                            contact.MobileTelephoneNumber = text
                        ElseIf prop.Types.Contains("HOME") Then
                            contact.HomeTelephoneNumber = text
                        Else
                            contact.BusinessTelephoneNumber = text
                        End If
                    Case "EMAIL"
                        emails += 1
                        If emails <= 3 Then SetField(contact, "Email" & emails & "Address", text)
                    Case "ADR"
                        ' PO box, extended address, street, city, region, postal code, country
                        Dim kind As String = If(prop.Types.Contains("HOME"), "HomeAddress", "BusinessAddress")
                        For index = 0 To AddressParts.Length - 1
                            SetField(contact, kind & AddressParts(index), Part(parts, index + 2))
                        Next
                    Case "URL"
                        contact.WebPage = text
                    Case "BDAY"
                        SetField(contact, "Birthday", text)
                    Case "NOTE"
                        contact.Body = text
                End Select
            Next
        End Sub

        ''' <summary>
        ''' The contact as one card, in CRLF lines.
        ''' </summary>
        Private Function CardText(contact As Outlook.ContactItem, version21 As Boolean) As String
            Dim card As New StringBuilder("BEGIN:VCARD" & vbCrLf)
            card.Append("VERSION:" & If(version21, "2.1", "3.0") & vbCrLf)
            card.Append("PRODID:-//VCardConverter//Outlook " & OutlookVersion & "//EN" & vbCrLf)
            With contact
                AddLine(card, version21, "N", "", .LastName, .FirstName, .MiddleName, .Title, .Suffix)
                AddLine(card, version21, "FN", "", .FullName)
                AddLine(card, version21, "ORG", "", .CompanyName, .Department)
                AddLine(card, version21, "TITLE", "", .JobTitle)
                AddLine(card, version21, "TEL", "WORK,VOICE", .BusinessTelephoneNumber)
                AddLine(card, version21, "TEL", "HOME,VOICE", .HomeTelephoneNumber)
                AddLine(card, version21, "TEL", "CELL,VOICE", .MobileTelephoneNumber)
                AddLine(card, version21, "TEL", "WORK,FAX", .BusinessFaxNumber)
                For Each address In {.Email1Address, .Email2Address, .Email3Address}
                    AddLine(card, version21, "EMAIL", "INTERNET", address)
                Next
                AddLine(card, version21, "ADR", "WORK", "", "", .BusinessAddressStreet, .BusinessAddressCity,
                        .BusinessAddressState, .BusinessAddressPostalCode, .BusinessAddressCountry)
                AddLine(card, version21, "ADR", "HOME", "", "", .HomeAddressStreet, .HomeAddressCity,
                        .HomeAddressState, .HomeAddressPostalCode, .HomeAddressCountry)
                AddLine(card, version21, "URL", "", .WebPage)
                Dim birthday As String = GetField(contact, "Birthday")
                AddLine(card, version21, "BDAY", "", If(version21, birthday.Replace("-", ""), birthday))
                AddLine(card, version21, "NOTE", "", .Body)
            End With
            Return card.Append("END:VCARD" & vbCrLf).ToString()
        End Function

        ''' <summary>
        ''' Appends one property, unless all its components are empty (N and FN are always
        ''' written). In 3.0 the components are escaped and the line folded at 75 characters; in
        ''' 2.1 ";" is escaped, and a value with line breaks or characters outside printable ASCII
        ''' is written quoted-printable in UTF-8.
        ''' </summary>
        Private Shared Sub AddLine(card As StringBuilder, version21 As Boolean, name As String, types As String, ParamArray components As String())
            If name <> "N" AndAlso name <> "FN" AndAlso components.All(Function(c) String.IsNullOrEmpty(c)) Then Exit Sub
            Dim line As String = name
            If types <> "" Then line &= If(version21, ";" & types.Replace(",", ";"), ";TYPE=" & types)
            If version21 Then
                Dim value As String = String.Join(";", components.Select(Function(c) c.Replace(";", "\;")))
                If value.Any(Function(c) c < " "c OrElse AscW(c) > 126) Then
                    card.Append(FoldQuotedPrintable(line & ";ENCODING=QUOTED-PRINTABLE;CHARSET=UTF-8:" & EncodeQuotedPrintable(value)))
                Else
                    card.Append(line & ":" & value & vbCrLf)
                End If
            Else
                card.Append(Fold(line & ":" & String.Join(";", components.Select(Function(c) c.Replace("\", "\\").Replace(",", "\,").Replace(";", "\;").Replace(vbCrLf, "\n").Replace(vbLf, "\n")))))
            End If
        End Sub

        ''' <summary>
        ''' The line folded: at most 75 characters a line, each further line starting with a space.
        ''' </summary>
        Private Shared Function Fold(line As String) As String
            Dim result As New StringBuilder
            Dim width As Integer = 75
            While line.Length > width
                result.Append(line.Substring(0, width) & vbCrLf & " ")
                line = line.Substring(width)
                width = 74
            End While
            Return result.Append(line & vbCrLf).ToString()
        End Function

        ''' <summary>
        ''' The quoted-printable line broken by soft line breaks ("=" at the end) into lines of at
        ''' most 76 characters, never inside an "=XX".
        ''' </summary>
        Private Shared Function FoldQuotedPrintable(line As String) As String
            Dim result As New StringBuilder
            While line.Length > 75
                Dim cut As Integer = 75
                If line(cut - 1) = "="c Then
                    cut -= 1
                ElseIf line(cut - 2) = "="c Then
                    cut -= 2
                End If
                result.Append(line.Substring(0, cut) & "=" & vbCrLf)
                line = line.Substring(cut)
            End While
            Return result.Append(line & vbCrLf).ToString()
        End Function

        Private Shared Function EncodeQuotedPrintable(value As String) As String
            Dim result As New StringBuilder
            For Each b In Encoding.UTF8.GetBytes(value)
                If b > 32 AndAlso b < 127 AndAlso b <> 61 Then
                    result.Append(ChrW(b))
                Else
                    result.Append("=" & b.ToString("X2"))
                End If
            Next
            Return result.ToString()
        End Function

        Private Shared Function DecodeQuotedPrintable(value As String, charset As Encoding) As String
            Dim bytes As New List(Of Byte)
            Dim index As Integer = 0
            While index < value.Length
                If value(index) = "="c AndAlso index + 2 < value.Length AndAlso Uri.IsHexDigit(value(index + 1)) AndAlso Uri.IsHexDigit(value(index + 2)) Then
                    bytes.Add(Convert.ToByte(value.Substring(index + 1, 2), 16))
                    index += 3
                Else
                    bytes.AddRange(charset.GetBytes(value(index).ToString()))
                    index += 1
                End If
            End While
            Return charset.GetString(bytes.ToArray())
        End Function

#End Region

#Region "CSV"

        ''' <summary>
        ''' Adds each record of the CSV file to the folder as a contact, or merges it into the
        ''' contact of the same full name when "CSVOverwriteWantedImport" is set, counting on the
        ''' two labels. The first record names the columns; a file without such a header is an
        ''' error.
        ''' </summary>
        Public Function ImportFromCSVFile(fileName As String, importedLabel As Label, updatedLabel As Label, folder As Outlook.MAPIFolder) As Boolean
            Dim records = New CSVConverterShared.CSVConvert().ReadRecords(ReadText(fileName))
            If records.Count = 0 OrElse Not records(0).Any(Function(column) CsvColumns.Contains(column.Trim())) Then
                Throw New InvalidDataException("The file has no header of contact fields: " & fileName)
            End If
            Dim merge As Boolean = CBool(Setting("CSVOverwriteWantedImport", "True"))
            For Each record In records.Skip(1)
                Dim values As New Dictionary(Of String, String)
                For column = 0 To Math.Min(records(0).Count, record.Count) - 1
                    Dim known As Integer = Array.IndexOf(CsvColumns, records(0)(column).Trim())
                    If known >= 0 Then values(CsvProperties(known)) = record(column)
                Next
                Dim value = Function(propertyName As String) If(values.ContainsKey(propertyName), values(propertyName), "")
                SaveContact(folder, JoinName(value("FirstName"), value("MiddleName"), value("LastName")), merge,
                            Sub(contact)
                                For Each pair In values
                                    SetField(contact, pair.Key, pair.Value)
                                Next
                            End Sub, importedLabel, updatedLabel)
            Next
            Return True
        End Function

        ''' <summary>
        ''' Writes the folder's contacts to "&lt;folder name&gt;.csv" in the directory: a header
        ''' record, then a record a contact. An existing file is overwritten only when
        ''' "ExportOverwriteWanted" is set; otherwise the export goes to a free name.
        ''' </summary>
        Public Sub ExportToCSV(folder As Outlook.MAPIFolder, directoryPath As String)
            If Not DirectoryExists(directoryPath) Then Exit Sub
            Dim csv As New CSVConverterShared.CSVConvert
            Dim text As New StringBuilder(csv.WriteRecord(CsvColumns) & vbCrLf)
            For Each contact In folder.Items.OfType(Of Outlook.ContactItem)()
                text.Append(csv.WriteRecord(CsvProperties.Select(Function(name) GetField(contact, name))) & vbCrLf)
            Next
            WriteText(FreePath(directoryPath, folder.Name, ".csv", CBool(Setting("ExportOverwriteWanted", "False"))), text.ToString())
        End Sub

#End Region

        Private Shared Function Setting(key As String, defaultValue As String) As String
            Return GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, key, defaultValue)
        End Function

        ''' <summary>
        ''' The encoding saved as "Encoding"; UTF-8 (without a byte-order mark) for UTF-8 and
        ''' BestGuess.
        ''' </summary>
        Private Shared Function SavedEncoding() As Encoding
            Select Case Setting("Encoding", "UTF-8")
                Case "BigEndianUnicode"
                    Return Encoding.BigEndianUnicode
                Case "Unicode"
                    Return Encoding.Unicode
                Case "ASCII"
                    Return Encoding.ASCII
                Case "UTF-7"
                    Return Encoding.UTF7
                Case "UTF-32"
                    Return Encoding.UTF32
                Case "Default"
                    Return Encoding.Default
                Case Else
                    Return New UTF8Encoding(False)
            End Select
        End Function

        ''' <summary>
        ''' The file's text in the saved encoding; with BestGuess, by its byte-order mark, else UTF-8.
        ''' </summary>
        Private Shared Function ReadText(fileName As String) As String
            Using reader As New StreamReader(fileName, SavedEncoding(), Setting("Encoding", "UTF-8") = "BestGuess")
                Return reader.ReadToEnd()
            End Using
        End Function

        Private Shared Sub WriteText(fileName As String, text As String)
            File.WriteAllText(fileName, text, SavedEncoding())
        End Sub

        ''' <summary>
        ''' True where the directory exists; otherwise a message says so.
        ''' </summary>
        Private Function DirectoryExists(directoryPath As String) As Boolean
            If Directory.Exists(directoryPath) Then Return True
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(LangStrings, 85) & " " & directoryPath, MsgBoxStyle.Exclamation, m_friendlyName)
            Return False
        End Function

        ''' <summary>
        ''' The file name+extension in the directory, with characters that a file name can't hold
        ''' replaced; where that file exists and overwriting is off, the first free "name (2)",
        ''' "name (3)" and so on.
        ''' </summary>
        Private Shared Function FreePath(directoryPath As String, name As String, extension As String, overwrite As Boolean) As String
            For Each c In "\/:*?""<>|".ToCharArray().Concat(Path.GetInvalidFileNameChars())
                name = name.Replace(c, "_"c)
            Next
            Dim candidate As String = Path.Combine(directoryPath, name & extension)
            Dim number As Integer = 2
            While Not overwrite AndAlso File.Exists(candidate)
                candidate = Path.Combine(directoryPath, name & " (" & number & ")" & extension)
                number += 1
            End While
            Return candidate
        End Function

        Private Shared Function JoinName(first As String, middle As String, last As String) As String
            Return String.Join(" ", {first, middle, last}.Where(Function(part) part <> ""))
        End Function

        ''' <summary>
        ''' Fills and saves the contact of that full name in the folder when merging, else a new
        ''' one, and counts it on the label of updated or of imported contacts.
        ''' </summary>
        Private Shared Sub SaveContact(folder As Outlook.MAPIFolder, fullName As String, merge As Boolean, fill As Action(Of Outlook.ContactItem), importedLabel As Label, updatedLabel As Label)
            Dim contact As Outlook.ContactItem = Nothing
            If merge Then contact = folder.Items.OfType(Of Outlook.ContactItem)().FirstOrDefault(Function(c) c.FullName = fullName)
            Dim counter As Label = If(contact Is Nothing, importedLabel, updatedLabel)
            If contact Is Nothing Then contact = folder.Items.Add(Outlook.OlItemType.olContactItem)
            fill(contact)
            contact.Save()
            counter.Text = CStr(CInt(counter.Text) + 1)
            counter.Refresh()
        End Sub

        ''' <summary>
        ''' A contact property as text; the birthday as yyyy-MM-dd, or "" where there is none.
        ''' </summary>
        Private Shared Function GetField(contact As Outlook.ContactItem, propertyName As String) As String
            If propertyName <> "Birthday" Then Return CStr(CallByName(contact, propertyName, CallType.Get))
            Return If(contact.Birthday = NoDate, "", contact.Birthday.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture))
        End Function

        ''' <summary>
        ''' Sets a contact property from text; a birthday that is no date is left as it is.
        ''' </summary>
        Private Shared Sub SetField(contact As Outlook.ContactItem, propertyName As String, value As String)
            If propertyName <> "Birthday" Then
                CallByName(contact, propertyName, CallType.Let, value)
            Else
                Dim day As Date
                If Date.TryParseExact(value, {"yyyy-MM-dd", "yyyyMMdd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, day) OrElse
                   Date.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal, day) Then contact.Birthday = day.Date
            End If
        End Sub

    End Class

End Namespace
