' Stand-in for the ProfMan library and the MAPI profile store that it edits. The profiles live
' in an XML file named by the environment variable PROFMAN_STORE (default: ProfMan/profiles.xml
' under the roaming AppData folder); no file means no profiles. Each change is saved at once.
' Only the members that SmartPST calls are here.
Imports System.IO
Imports System.Xml.Linq

Public Class Profiles
    Private lstProfiles As New List(Of Profile)

    Public Sub New()
        If File.Exists(StorePath()) Then
            For Each xe As XElement In XDocument.Load(StorePath()).Root.Elements("Profile")
                lstProfiles.Add(New Profile(xe))
            Next
        End If
    End Sub

    Friend Shared Function StorePath() As String
        Dim strStore As String = Environment.GetEnvironmentVariable("PROFMAN_STORE")
        If String.IsNullOrEmpty(strStore) Then strStore = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ProfMan", "profiles.xml")
        Return strStore
    End Function

    Friend Shared Sub Save(xe As XElement)
        xe.Document.Save(StorePath())
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return lstProfiles.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(i As Integer) As Profile
        Get
            Return lstProfiles(i - 1)
        End Get
    End Property
End Class

Public Class Profile
    Private xeProfile As XElement

    Friend Sub New(xe As XElement)
        xeProfile = xe
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return xeProfile.@Name
        End Get
    End Property

    ' Setting True makes this the one default profile.
    Public Property [Default] As Boolean
        Get
            Return xeProfile.@Default = "true"
        End Get
        Set(value As Boolean)
            If value Then
                For Each xe As XElement In xeProfile.Parent.Elements("Profile")
                    xe.@Default = "false"
                Next
            End If
            xeProfile.@Default = If(value, "true", "false")
            Profiles.Save(xeProfile)
        End Set
    End Property

    Public ReadOnly Property Services As Services
        Get
            Return New Services(xeProfile)
        End Get
    End Property
End Class

Public Class Services
    Private xeProfile As XElement

    Friend Sub New(xe As XElement)
        xeProfile = xe
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return xeProfile.Elements("Service").Count
        End Get
    End Property

    Default Public ReadOnly Property Item(i As Integer) As Service
        Get
            Return New Service(xeProfile.Elements("Service")(i - 1))
        End Get
    End Property

    ' A new archive service has no path until it is configured.
    Public Function Add(strServiceName As String) As Service
        Dim xe As New XElement("Service", New XAttribute("ServiceName", strServiceName), New XAttribute("DisplayName", "Outlook Data File"))
        xeProfile.Add(xe)
        Profiles.Save(xe)
        Return New Service(xe)
    End Function

    Public Sub Delete(i As Integer)
        xeProfile.Elements("Service")(i - 1).Remove()
        Profiles.Save(xeProfile)
    End Sub
End Class

Public Class Provider
    ' The property tags that SmartPST uses, and the attributes of a service that keep them.
    Friend Shared ReadOnly dicTags As New Dictionary(Of Integer, String) From {{&H6700001E, "Path"}, {&H3001001E, "DisplayName"}}
    Protected xeService As XElement

    Friend Sub New(xe As XElement)
        xeService = xe
    End Sub

    Public Function ProfSect(intTag As Integer) As String
        Return xeService.Attribute(dicTags(intTag))?.Value
    End Function
End Class

Public Class Service
    Inherits Provider

    Friend Sub New(xe As XElement)
        MyBase.New(xe)
    End Sub

    Public ReadOnly Property ServiceName As String
        Get
            Return xeService.@ServiceName
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return ProfSect(&H3001001E)
        End Get
    End Property

    Public ReadOnly Property Providers As Providers
        Get
            Return New Providers(xeService)
        End Get
    End Property

    ' A path must name a PST file: the signature "!BDN", then the text kept as its display name.
    ' A failed check throws and changes nothing.
    Public Sub Configure(Optional ShowDialog As Object = Nothing, Optional ParentWnd As Object = Nothing, Optional PropBag As PropertyBag = Nothing)
        Dim dicNew As New Dictionary(Of String, String)
        For Each kv As KeyValuePair(Of Integer, String) In PropBag.dicProps
            dicNew(dicTags(kv.Key)) = kv.Value
        Next
        Dim strPath As String = Nothing
        If dicNew.TryGetValue("Path", strPath) Then
            Dim strText As String
            Try
                strText = File.ReadAllText(strPath)
            Catch ex As Exception
                Throw New Exception("Cannot open '" & strPath & "': " & ex.Message)
            End Try
            If Not strText.StartsWith("!BDN") Then Throw New Exception("'" & strPath & "' is not a PST file: it lacks the !BDN signature.")
            strText = strText.Substring(4).Trim()
            If strText <> "" And Not dicNew.ContainsKey("DisplayName") Then dicNew("DisplayName") = strText
        End If
        For Each kv As KeyValuePair(Of String, String) In dicNew
            xeService.SetAttributeValue(kv.Key, kv.Value)
        Next
        Profiles.Save(xeService)
    End Sub
End Class

Public Class Providers
    Private xeService As XElement

    Friend Sub New(xe As XElement)
        xeService = xe
    End Sub

    ' An archive service has one provider, which shares the service's properties.
    Default Public ReadOnly Property Item(i As Integer) As Provider
        Get
            Return New Provider(xeService)
        End Get
    End Property
End Class

Public Class PropertyBag
    Friend dicProps As New Dictionary(Of Integer, String)

    Public Sub Add(intTag As Integer, varValue As Object)
        dicProps(intTag) = varValue
    End Sub
End Class
