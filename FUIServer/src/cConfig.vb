Imports System.IO
Imports System.Xml

''' <summary>
''' The settings file that FUIServer and IconConfig share:
''' &lt;configuration&gt;&lt;appSettings&gt;&lt;add key="K" value="V" /&gt;&lt;/appSettings&gt;&lt;/configuration&gt;.
''' Every call reads the file anew, and a value set is written to it at once.
''' </summary>
Public Class cConfig

    Private sConfigPath As String

    Public Sub New(ByVal sPath As String)
        sConfigPath = sPath
    End Sub

    ''' <summary>
    ''' The stored value, or sDefault when the key or the file is absent.
    ''' </summary>
    Public Function GetSettingDefault(ByVal sKey As String, ByVal sDefault As String) As String
        Dim oNode As XmlElement = FindKey(Load(), sKey)
        If oNode Is Nothing Then Return sDefault
        Return oNode.GetAttribute("value")
    End Function

    ''' <summary>
    ''' Stores the value and writes the file, creating it when it is missing.
    ''' </summary>
    Public Sub SetSetting(ByVal sKey As String, ByVal sValue As String)
        Dim oDoc As XmlDocument = Load()
        Dim oNode As XmlElement = FindKey(oDoc, sKey)
        If oNode Is Nothing Then
            oNode = oDoc.CreateElement("add")
            oNode.SetAttribute("key", sKey)
            oDoc.SelectSingleNode("/configuration/appSettings").AppendChild(oNode)
        End If
        oNode.SetAttribute("value", sValue)

        ' Truncating opens the file whatever the case of its name; only a missing file is created.
        Dim oStream As FileStream
        Try
            oStream = New FileStream(sConfigPath, FileMode.Truncate)
        Catch ex As FileNotFoundException
            oStream = New FileStream(sConfigPath, FileMode.CreateNew)
        End Try
        Using oStream
            oDoc.Save(oStream)
        End Using
    End Sub

    Private Function Load() As XmlDocument
        Dim oDoc As New XmlDocument
        Try
            Using oStream As New FileStream(sConfigPath, FileMode.Open, FileAccess.Read)
                oDoc.Load(oStream)
            End Using
        Catch ex As FileNotFoundException
            oDoc.LoadXml("<configuration><appSettings /></configuration>")
        End Try
        Return oDoc
    End Function

    Private Function FindKey(ByVal oDoc As XmlDocument, ByVal sKey As String) As XmlElement
        For Each oNode As XmlElement In oDoc.SelectNodes("/configuration/appSettings/add")
            If oNode.GetAttribute("key") = sKey Then Return oNode
        Next
        Return Nothing
    End Function

End Class
