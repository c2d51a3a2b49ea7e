''' <summary>
''' Importing and exporting vCards, and CVCard's rules.
''' </summary>
Public Class VCardTests
    Inherits ConverterTests

    ''' <summary>
    ''' Two 3.0 cards joined by CRLF, and the trailing empty element ends the text with a CRLF. Ann
    ''' Lee matches the contact that the import tests add beforehand and carries a mobile number,
    ''' while Bob Ray has no match.
    ''' </summary>
    Private Shared ReadOnly TwoCards As String = String.Join(vbCrLf,
        "BEGIN:VCARD", "VERSION:3.0", "N:Lee;Ann", "FN:Ann Lee", "TEL;TYPE=CELL:555 1234", "END:VCARD",
        "BEGIN:VCARD", "VERSION:3.0", "N:Ray;Bob", "FN:Bob Ray", "END:VCARD", "")

    ''' <summary>
    ''' With merge, Ann Lee's card updates the existing contact, so the counts are one imported and
    ''' one updated and the folder holds two contacts. Without merge, both cards become new items,
    ''' giving two imported, none updated, and three contacts, with the existing contact's mobile
    ''' number left empty.
    ''' </summary>
    <Theory>
    <InlineData(True, "1", "1", 2)>
    <InlineData(False, "2", "0", 3)>
    Sub ImportNow_AddsEveryCardOrMergesSameName(merge As Boolean, importedCount As String, updatedCount As String, contacts As Integer)
        ' Opening the page with no saved settings leaves the import folder unchosen until it is
        ' picked here.
        Dim form = OpenPage()
        Dim existing = AddContact(ContactsFolder(form), "Ann", "Lee")
        Click(form, "cmdOutlookImportFolder", PickFolder("Contacts"))
        ' The checkbox starts in the merging state, so clicking it turns merging off.
        If Not merge Then Click(form, "chkOverwritesWantedImport")
        ' Apply must precede the import so that the picked folder and checkbox state are saved
        ' before cmdImportNow reads them.
        form.ApplyButton.PerformClick()
        Dim cards = WriteFile("two.vcf", TwoCards)
        Dim titles = Click(form, "cmdImportNow", OpenFiles(cards))
        Assert.Equal(Strings("54"), titles(0))
        Assert.Equal(importedCount, Find(Of Control)(form, "lblNumberOfContacts").Text)
        Assert.Equal(updatedCount, Find(Of Control)(form, "lblNumberOfContactsupdated").Text)
        Assert.Equal(contacts, ContactsFolder(form).Items.Count)
        Assert.Equal(If(merge, "555 1234", ""), existing.MobileTelephoneNumber)
        ' The directory of the chosen file is remembered for the next open-file dialog.
        Assert.Equal(Path.GetDirectoryName(cards), Setting("MRUVCardPath"))
        form.Close()
    End Sub

    <Fact>
    Sub ImportNow_GoesToFolderOfAppliedIdsNotCachedOneOfSameName()
        ' Both the vCard and CSV import settings name a folder called Contacts with the same entry
        ' and store ids.
        Dim form = OpenPage("ImportFolderName", "Contacts", "ImportFolderEntryId", "0000000003", "ImportFolderStoreId", "0000000000000001",
                            "ImportCSVFolderName", "Contacts", "ImportCSVFolderEntryId", "0000000003", "ImportCSVFolderStoreId", "0000000000000001")
        Dim other As New Outlook.MAPIFolder("Contacts", "0000000003", Outlook.OlItemType.olContactItem)
        ' This folder has the same name as the one ContactsFolder returns, so only the saved ids
        ' can tell them apart.
        form.Host.OutlookApplication().GetNamespace("MAPI").Folders.Add(other)
        Dim cards = WriteFile("two.vcf", TwoCards)
        ' Before any folder is picked, the import resolves the saved ids, and both cards land in
        ' the added folder.
        Click(form, "cmdImportNow", OpenFiles(cards))
        Assert.Equal(2, other.Items.Count)
        Click(form, "cmdOutlookImportFolder", PickFolder("Contacts"))
        form.ApplyButton.PerformClick()
        ' After picking and applying, the same file goes to the picked folder instead.
        Click(form, "cmdImportNow", OpenFiles(cards))
        Assert.Equal(2, ContactsFolder(form).Items.Count)
        ' The CSV import's folder is the other one, of the same name as the cached one.
        Click(form, "cmdCSVImportNow", OpenFiles(WriteFile("one.csv", "First Name,Last Name" & vbCrLf & "Cid,Day" & vbCrLf)))
        ' Picking a folder for vCards left the CSV settings alone, so the CSV row still reaches
        ' the added folder, taking it from 2 items to 3.
        Assert.Equal(3, other.Items.Count)
        form.Close()
    End Sub

    <Fact>
    Sub ExportNow_WritesOneCardPerContact()
        Dim form = OpenPage()
        AddContact(ContactsFolder(form), "Ann", "Lee")
        AddContact(ContactsFolder(form), "Bob", "Ray")
        Dim target = NewDirectory()
        Click(form, "cmdOutlookFolder", PickFolder("Contacts"))
        Find(Of Control)(form, "txtSaveFolder").Text = target
        form.ApplyButton.PerformClick()
        Click(form, "cmdExport")
        ' Each file is named from the contact's full name plus the .vcf extension.
        Assert.Equal({"Ann Lee.vcf", "Bob Ray.vcf"}, FileNames(target))
        Dim card = File.ReadAllText(Path.Combine(target, "Ann Lee.vcf"))
        Assert.StartsWith("BEGIN:VCARD" & vbCrLf & "VERSION:3.0" & vbCrLf & "PRODID:-//VCardConverter//Outlook 16.0.0.0//EN" & vbCrLf, card)
        ' N is written with all five components, and empty ones are kept as bare semicolons.
        Assert.Contains(vbCrLf & "N:Lee;Ann;;;" & vbCrLf & "FN:Ann Lee" & vbCrLf, card)
        form.Close()
    End Sub

    ''' <summary>
    ''' Version 3.0 lists the type parameters after TYPE= and backslash-escapes semicolons, commas
    ''' and line breaks. Version 2.1 uses bare parameters and escapes only the semicolon in ORG. It
    ''' writes the note as quoted-printable, where =20 is a space and =0D=0A the CRLF.
    ''' </summary>
    <Theory>
    <InlineData("0", "VERSION:3.0|TEL;TYPE=WORK,VOICE:555|ORG:Lee\; Sons\, Ltd;|NOTE:Line 1\nLine 2", 75)>
    <InlineData("1", "VERSION:2.1|TEL;WORK;VOICE:555|ORG:Lee\; Sons, Ltd;|NOTE;ENCODING=QUOTED-PRINTABLE;CHARSET=UTF-8:Line=201=0D=0ALine=202", 123)>
    Sub Export_WritesVersionAsSet(olderVersion As String, lines As String, longestLine As Integer)
        SaveSettings("OlderVersionWanted", olderVersion)
        Dim contact = AddContact(Folder, "Ann", "Lee")
        contact.BusinessTelephoneNumber = "555"
        contact.CompanyName = "Lee; Sons, Ltd"
        contact.Body = "Line 1" & vbCrLf & "Line 2"
        ' The 100-character page makes one property longer than the fold width, so the longest
        ' line shows whether folding happened.
        contact.WebPage = "http://example.com/" & New String("x"c, 100)
        Dim target = NewDirectory()
        Converter.ExportVCards(Folder, target)
        Dim card = File.ReadAllText(Path.Combine(target, "Ann Lee.vcf")).Split({vbCrLf}, StringSplitOptions.None)
        For Each line In lines.Split("|"c)
            Assert.Contains(line, card)
        Next
        ' 3.0 folds long lines; 2.1 writes them whole.
        Assert.Equal(longestLine, card.Max(Function(line) line.Length))
    End Sub

    <Fact>
    Sub Import_ReadsFoldedEscapedAndQuotedPrintableCards()
        ' The first card covers the following: a group prefix (item1.), a lower-case type, escaped
        ' commas, semicolons and \n, and a note continued on a line that starts with a space. It
        ' also covers ADR components and a BDAY date. The second card's quoted-printable note ends
        ' its first line with =, which joins it to the next, and its bytes are read as UTF-8.
        Converter.ImportFromFile(WriteFile("in.vcf", String.Join(vbCrLf,
            "BEGIN:VCARD", "VERSION:3.0", "N:Lee;Ann;;Dr.;", "FN:Ann Lee", "ORG:Lee\, Sons;Sales",
            "item1.TEL;type=HOME,voice:555 1", "NOTE:first\nsecond\; with a fo", " lded end",
            "ADR;TYPE=WORK:;;1 Main St;Springfield;IL;62701;USA", "EMAIL;TYPE=INTERNET:ann@example.com",
            "BDAY:1980-05-17", "END:VCARD",
            "BEGIN:VCARD", "VERSION:2.1", "N:Ray;Bob", "TEL;CELL;VOICE:555 2",
            "NOTE;ENCODING=QUOTED-PRINTABLE;CHARSET=UTF-8:Caf=C3=A9 =", "au lait=0D=0Anext",
            "ADR;HOME:;;2 Elm St;Salem;OR;97301;USA", "END:VCARD")), Imported, Updated, Folder)
        Dim contacts = Folder.Items.Cast(Of Outlook.ContactItem)().ToList()
        Assert.Equal("2", Imported.Text)
        ' The fourth N component becomes Title, and the second ORG component becomes Department.
        Assert.Equal({"Dr.", "Lee, Sons", "Sales", "555 1", "Springfield", "ann@example.com", "first" & vbCrLf & "second; with a folded end"},
                     {contacts(0).Title, contacts(0).CompanyName, contacts(0).Department, contacts(0).HomeTelephoneNumber,
                      contacts(0).BusinessAddressCity, contacts(0).Email1Address, contacts(0).Body})
        Assert.Equal(#5/17/1980#, contacts(0).Birthday)
        ' With no FN line, the full name is built from N.
        Assert.Equal({"Bob Ray", "555 2", "2 Elm St", "Café au lait" & vbCrLf & "next"},
                     {contacts(1).FullName, contacts(1).MobileTelephoneNumber, contacts(1).HomeAddressStreet, contacts(1).Body})
    End Sub

    ''' <summary>
    ''' A second export of the same contact either takes a numbered name, such as (2), or replaces
    ''' the first file.
    ''' </summary>
    <Theory>
    <InlineData("False", "Ann Lee (2).vcf|Ann Lee.vcf")>
    <InlineData("True", "Ann Lee.vcf")>
    Sub Export_OverwritesOnlyWhenAllowed(overwrite As String, files As String)
        SaveSettings("OverwriteWanted", overwrite)
        AddContact(Folder, "Ann", "Lee")
        Dim target = NewDirectory()
        Converter.ExportVCards(Folder, target)
        Converter.ExportVCards(Folder, target)
        Assert.Equal(files.Split("|"c), FileNames(target))
    End Sub

    <Theory>
    <InlineData("Unicode", "Unicode", &HFF)>
    <InlineData("BigEndianUnicode", "BestGuess", &HFE)>
    <InlineData("UTF-8", "UTF-8", &H42)>
    Sub Export_WritesInSavedEncodingAndImportReadsIt(exportEncoding As String, importEncoding As String, firstByte As Byte)
        SaveSettings("Encoding", exportEncoding)
        AddContact(Folder, "Zoë", "Ünal")
        Dim target = NewDirectory()
        Converter.ExportVCards(Folder, target)
        Dim card = Directory.GetFiles(target).Single()
        Assert.Equal(firstByte, File.ReadAllBytes(card)(0))
        ' BestGuess has to detect the big-endian file from its content in order to read the
        ' accented names back.
        SaveSettings("Encoding", importEncoding)
        Dim other = NewFolder()
        Converter.ImportFromFile(card, Imported, Updated, other)
        Assert.Equal("Zoë Ünal", other.Items.Cast(Of Outlook.ContactItem)().Single().FullName)
    End Sub

    <Theory>
    <InlineData("0")>
    <InlineData("1")>
    Sub Export_CardImportsBackEqual(olderVersion As String)
        SaveSettings("OlderVersionWanted", olderVersion)
        Dim contact = FullContact()
        Dim target = NewDirectory()
        Converter.ExportVCards(Folder, target)
        Dim other = NewFolder()
        Converter.ImportFromFile(Directory.GetFiles(target).Single(), Imported, Updated, other)
        ' Exporting in either version and importing back must keep every field that FullContact
        ' sets.
        AssertSameContact(contact, other.Items.Cast(Of Outlook.ContactItem)().Single())
    End Sub

    <Fact>
    Sub ImportAndExport_RefuseFileWithoutCardAndMissingDirectory()
        ' Text without any card is refused with an exception and is not imported silently.
        Assert.Throws(Of InvalidDataException)(Function() Converter.ImportFromFile(WriteFile("none.vcf", "no card here"), Imported, Updated, Folder))
        AddContact(Folder, "Ann", "Lee")
        Dim missing = Path.Combine(NewDirectory(), "missing")
        ' Exporting to a missing directory shows a message box titled VCard Converter, which the
        ' test answers with OK, and the directory is not created.
        Assert.Equal("VCard Converter", Answering(Sub() Converter.ExportVCards(Folder, missing), Press("OK"))(0))
        Assert.False(Directory.Exists(missing))
    End Sub

End Class
