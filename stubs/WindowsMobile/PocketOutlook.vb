' Stand-in for the phone's Microsoft.WindowsMobile.PocketOutlook library. The contacts are read from
' the XML file named by $POCKETOUTLOOK_CONTACTS, by default contacts.xml in the current folder; there
' are none when it is missing:
'   <contacts><contact ItemId="1" FirstName="" LastName="" HomeTelephoneNumber=""
'     BusinessTelephoneNumber="" MobileTelephoneNumber="" Picture="file.png" /></contacts>
' An absent number is "". A Picture names an image file beside the XML file.
Imports System.IO
Imports System.Xml

Namespace Microsoft.WindowsMobile.PocketOutlook

    Public Class OutlookSession
        Implements IDisposable

        Public ReadOnly Contacts As New ContactFolder

        Public Sub New()
            Dim sFile As String = Environment.GetEnvironmentVariable("POCKETOUTLOOK_CONTACTS")
            If String.IsNullOrEmpty(sFile) Then sFile = "contacts.xml"
            If Not File.Exists(sFile) Then Return
            Dim oDoc As New XmlDocument
            oDoc.Load(sFile)
            For Each oNode As XmlElement In oDoc.SelectNodes("/contacts/contact")
                Contacts.Items.Add(New Contact(oNode, Path.GetDirectoryName(Path.GetFullPath(sFile))))
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each oContact As Contact In Contacts.Items
                If oContact.Picture IsNot Nothing Then oContact.Picture.Dispose()
            Next
        End Sub
    End Class

    Public Class ContactFolder
        Public ReadOnly Items As New List(Of Contact)
    End Class

    Public Class Contact

        Public ReadOnly ItemId, FirstName, LastName As String
        Public ReadOnly HomeTelephoneNumber, BusinessTelephoneNumber, MobileTelephoneNumber As String
        Public ReadOnly Picture As Bitmap

        Friend Sub New(ByVal oNode As XmlElement, ByVal sFolder As String)
            ItemId = oNode.GetAttribute("ItemId")
            FirstName = oNode.GetAttribute("FirstName")
            LastName = oNode.GetAttribute("LastName")
            HomeTelephoneNumber = oNode.GetAttribute("HomeTelephoneNumber")
            BusinessTelephoneNumber = oNode.GetAttribute("BusinessTelephoneNumber")
            MobileTelephoneNumber = oNode.GetAttribute("MobileTelephoneNumber")
            If oNode.GetAttribute("Picture") <> "" Then Picture = New Bitmap(Path.Combine(sFolder, oNode.GetAttribute("Picture")))
        End Sub

    End Class

End Namespace
