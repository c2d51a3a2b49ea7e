''' <summary>
''' Importing and exporting CSV files, and the CSV rules of CVCard and CSVConvert.
''' </summary>
Public Class CsvTests
    Inherits ConverterTests

    ''' <summary>
    ''' Ann Lee is already in Contacts, so her CSV record should merge into that contact and Bob
    ''' Ray's should be added. The two counter labels then read "1" imported and "1" updated, and
    ''' the folder holds 2 contacts.
    ''' </summary>
    <Fact>
    Sub ImportNow_AddsRecordsAndMergesSameName()
        Dim form = OpenPage()
        Dim existing = AddContact(ContactsFolder(form), "Ann", "Lee")
        Click(form, "cmdCSVOutlookImportFolder", PickFolder("Contacts"))
        ' Apply comes first because the page refuses to import while it is dirty, as
        ' ImportOrExport_RefusedWhileDirty shows.
        form.ApplyButton.PerformClick()
        Dim csv = WriteFile("two.csv", "First Name,Last Name,Mobile Phone" & vbCrLf & "Ann,Lee,555 1234" & vbCrLf & "Bob,Ray," & vbCrLf)
        ' The file dialog is answered with the quoted path and Open, and its title is the first
        ' one seen.
        Dim titles = Click(form, "cmdCSVImportNow", OpenFiles(csv))
        Assert.Equal(Strings("68"), titles(0))
        Assert.Equal("1", Find(Of Control)(form, "lblCSVNumberOfContacts").Text)
        Assert.Equal("1", Find(Of Control)(form, "lblCSVNumberOfContactsupdated").Text)
        Assert.Equal(2, ContactsFolder(form).Items.Count)
        Assert.Equal("555 1234", existing.MobileTelephoneNumber)
        ' The folder of the last imported file is saved as MRUCSVPath.
        Assert.Equal(Path.GetDirectoryName(csv), Setting("MRUCSVPath"))
        form.Close()
    End Sub

    <Fact>
    Sub ExportNow_WritesFolderAsOneFile()
        Dim form = OpenPage()
        AddContact(ContactsFolder(form), "Ann", "Lee").Email1Address = "ann@example.com"
        Dim target = NewDirectory()
        Click(form, "cmdExportOutlookFolder", PickFolder("Contacts"))
        Find(Of Control)(form, "txtExportSaveFolder").Text = target
        form.ApplyButton.PerformClick()
        Click(form, "cmdCSVExportNow")
        ' The file takes the Outlook folder's name, "Contacts", plus ".csv", and holds a header
        ' line and one line per contact.
        Dim lines = File.ReadAllLines(Path.Combine(target, "Contacts.csv"))
        Assert.Equal(2, lines.Length)
        Assert.StartsWith("First Name,Middle Name,Last Name,Title,", lines(0))
        Assert.StartsWith("Ann,,Lee,", lines(1))
        Assert.Contains(",ann@example.com,", lines(1))
        form.Close()
    End Sub

    <Fact>
    Sub Records_SplitAndQuotedAsRfc4180Has()
        Dim convert As New VCardConverter.CSVConverterShared.CSVConvert
        ' The first record has four fields: a comma and a doubled quote inside quotes, and a CRLF
        ' in a quoted field. The blank line gives no record, "x," gives a trailing empty field,
        ' and a bare LF also ends a record.
        Dim records = convert.ReadRecords("a,""b,c"",""say """"hi"""""",""two" & vbCrLf & "lines""" & vbCrLf & vbCrLf & "x," & vbLf & "z")
        Assert.Equal({"a", "b,c", "say ""hi""", "two" & vbCrLf & "lines"}, records(0))
        Assert.Equal({"x", ""}, records(1))
        Assert.Equal({"z"}, records(2))
        Assert.Equal(3, records.Count)
        ' Only fields with a comma, quote or line break are quoted, and inner quotes are doubled.
        Assert.Equal("plain,""b,c"",""say """"hi"""""",""two" & vbLf & "lines""",
                     convert.WriteRecord({"plain", "b,c", "say ""hi""", "two" & vbLf & "lines"}))
    End Sub

    <Fact>
    Sub Import_MatchesHeaderByNameInAnyOrder()
        ' Columns are found by header name, so order does not matter. An unknown column is
        ' skipped, Notes fills Body and an ISO date fills Birthday.
        Converter.ImportFromCSVFile(WriteFile("any.csv", "Notes,Unknown,Last Name,First Name,Birthday" & vbCrLf & "hello,ignored,Lee,Ann,1980-05-17"),
                                    Imported, Updated, Folder)
        Dim contact = Folder.Items.Cast(Of Outlook.ContactItem)().Single()
        Assert.Equal({"Ann Lee", "hello"}, {contact.FullName, contact.Body})
        Assert.Equal(#5/17/1980#, contact.Birthday)
    End Sub

    <Theory>
    <InlineData("False", "Contacts (2).csv|Contacts.csv")>
    <InlineData("True", "Contacts.csv")>
    Sub Export_OverwritesOnlyWhenAllowed(overwrite As String, files As String)
        ' Without overwrite, the second export gets " (2)" before the extension; with it, the one
        ' file is replaced.
        SaveSettings("ExportOverwriteWanted", overwrite)
        AddContact(Folder, "Ann", "Lee")
        Dim target = NewDirectory()
        Converter.ExportToCSV(Folder, target)
        Converter.ExportToCSV(Folder, target)
        Assert.Equal(files.Split("|"c), FileNames(target))
    End Sub

    <Fact>
    Sub Export_FileImportsBackEqual()
        ' Every text property holds commas, semicolons, quotes, a backslash, an accented letter
        ' and a CRLF.
        Dim contact = FullContact()
        Dim target = NewDirectory()
        Converter.ExportToCSV(Folder, target)
        ' NewFolder builds a fresh Application, so this Contacts folder starts empty.
        Dim other = NewFolder()
        Converter.ImportFromCSVFile(Directory.GetFiles(target).Single(), Imported, Updated, other)
        AssertSameContact(contact, other.Items.Cast(Of Outlook.ContactItem)().Single())
    End Sub

    <Fact>
    Sub Import_RefusesFileWithoutHeader()
        ' None of these words is a known column name, so the file has no header and the import
        ' throws instead of adding contacts.
        Assert.Throws(Of InvalidDataException)(Function() Converter.ImportFromCSVFile(WriteFile("none.csv", "just,some,words"), Imported, Updated, Folder))
    End Sub

End Class
