' Stand-in for Outlook and its interop assembly (no registry serves them): one message store with
' an empty "Contacts" folder of contacts and an "Inbox" of mail, kept in memory for the run. The
' folder ids are fixed, so that ids saved in one run still find the folder in the next.

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
        olContactItem = 2
    End Enum

    Public Class Application
        Private ReadOnly m_namespace As New [NameSpace]

        Public ReadOnly Property Version As String = "16.0.0.0"

        ''' <summary>
        ''' The one namespace there is, MAPI.
        ''' </summary>
        Public Function GetNamespace(type As String) As [NameSpace]
            Return m_namespace
        End Function
    End Class

    Public Class [NameSpace]
        Public ReadOnly Folders As New List(Of MAPIFolder) From {
            New MAPIFolder("Contacts", "0000000001", OlItemType.olContactItem),
            New MAPIFolder("Inbox", "0000000002", OlItemType.olMailItem)}

        ''' <summary>
        ''' A modal dialog listing the folders; Nothing on Cancel.
        ''' </summary>
        Public Function PickFolder() As MAPIFolder
            Using dialog As New Form With {.Text = "Select Folder", .FormBorderStyle = FormBorderStyle.FixedDialog,
                    .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False,
                    .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(260, 200)}
                Dim list As New ListBox With {.Name = "lstFolders", .DisplayMember = "Name",
                    .Location = New Point(10, 10), .Size = New Size(240, 150)}
                list.Items.AddRange(Folders.ToArray())
                list.SelectedIndex = 0
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(94, 168)}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(175, 168)}
                dialog.Controls.AddRange({list, ok, cancel})
                dialog.AcceptButton = ok
                dialog.CancelButton = cancel
                If dialog.ShowDialog() = DialogResult.OK Then Return CType(list.SelectedItem, MAPIFolder)
                Return Nothing
            End Using
        End Function

        ''' <summary>
        ''' Throws, as Outlook does, when no folder has these ids.
        ''' </summary>
        Public Function GetFolderFromID(entryId As String, storeId As String) As MAPIFolder
            For Each folder In Folders
                If folder.EntryID = entryId AndAlso folder.StoreID = storeId Then Return folder
            Next
            Throw New ArgumentException("The folder could not be found.")
        End Function
    End Class

    Public Class MAPIFolder
        Public Sub New(name As String, entryId As String, defaultItemType As OlItemType)
            Me.Name = name
            Me.EntryID = entryId
            Me.DefaultItemType = defaultItemType
            Items = New Items()
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property EntryID As String
        Public ReadOnly Property StoreID As String = "0000000000000001"
        Public ReadOnly Property DefaultItemType As OlItemType
        Public ReadOnly Property Items As Items
    End Class

    Public Class Items
        Implements IEnumerable

        Private ReadOnly m_items As New List(Of Object)

        Public ReadOnly Property Count As Integer
            Get
                Return m_items.Count
            End Get
        End Property

        ''' <summary>
        ''' A new contact of this folder; it is in the folder once it is saved.
        ''' </summary>
        Public Function Add(Optional type As Object = Nothing) As Object
            Return New ContactItem(Me)
        End Function

        Friend Sub Save(item As Object)
            If Not m_items.Contains(item) Then m_items.Add(item)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class ContactItem
        Private ReadOnly m_items As Items
        Private m_fullName As String = ""

        Friend Sub New(items As Items)
            m_items = items
        End Sub

        ''' <summary>
        ''' As set, or else first, middle and last name joined.
        ''' </summary>
        Public Property FullName As String
            Get
                If m_fullName <> "" Then Return m_fullName
                Return String.Join(" ", {FirstName, MiddleName, LastName}.Where(Function(part) part <> ""))
            End Get
            Set(value As String)
                m_fullName = value
            End Set
        End Property

        Public Property FirstName As String = ""
        Public Property MiddleName As String = ""
        Public Property LastName As String = ""
        Public Property Title As String = ""
        Public Property Suffix As String = ""
        Public Property CompanyName As String = ""
        Public Property Department As String = ""
        Public Property JobTitle As String = ""
        Public Property BusinessTelephoneNumber As String = ""
        Public Property HomeTelephoneNumber As String = ""
        Public Property MobileTelephoneNumber As String = ""
        Public Property BusinessFaxNumber As String = ""
        Public Property Email1Address As String = ""
        Public Property Email2Address As String = ""
        Public Property Email3Address As String = ""
        Public Property BusinessAddressStreet As String = ""
        Public Property BusinessAddressCity As String = ""
        Public Property BusinessAddressState As String = ""
        Public Property BusinessAddressPostalCode As String = ""
        Public Property BusinessAddressCountry As String = ""
        Public Property HomeAddressStreet As String = ""
        Public Property HomeAddressCity As String = ""
        Public Property HomeAddressState As String = ""
        Public Property HomeAddressPostalCode As String = ""
        Public Property HomeAddressCountry As String = ""
        Public Property WebPage As String = ""
        ''' <summary>
        ''' 1 January 4501 means none, as in Outlook.
        ''' </summary>
        Public Property Birthday As Date = #1/1/4501#
        Public Property Body As String = ""

        Public Sub Save()
            m_items.Save(Me)
        End Sub
    End Class

End Namespace
