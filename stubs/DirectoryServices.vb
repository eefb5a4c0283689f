' Stand-in for System.DirectoryServices (ADSI), which Mono can't serve here: it returns every
' attribute as a String and searches an empty base for a path without a DN. The members that the page
' and the AccountManagement stand-in call, on Mono's Novell.Directory.Ldap.
Namespace System.DirectoryServices

    Public Enum AuthenticationTypes
        Secure
    End Enum

    Public Enum SearchScope
        Subtree = LdapConnection.SCOPE_SUB
    End Enum

    ''' <summary>The values of one attribute.</summary>
    Public Class PropertyValueCollection
        Inherits List(Of Object)

        ''' <summary>The only value, Nothing for none, an array of them for several.</summary>
        Public ReadOnly Property Value As Object
            Get
                Return If(Count = 0, Nothing, If(Count = 1, Item(0), ToArray()))
            End Get
        End Property
    End Class

    ''' <summary>An entry's attributes by name, without regard to case: objectSid as Byte(), the
    ''' others as String. A missing attribute gives an empty collection.</summary>
    Public Class PropertyCollection
        Private ReadOnly values As New Dictionary(Of String, PropertyValueCollection)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(entry As LdapEntry)
            For Each attribute As LdapAttribute In entry.getAttributeSet()
                Dim attributeValues As New PropertyValueCollection()
                If String.Equals(attribute.Name, "objectSid", StringComparison.OrdinalIgnoreCase) Then
                    Dim bytes(attribute.ByteValue.Length - 1) As Byte
                    Buffer.BlockCopy(attribute.ByteValue, 0, bytes, 0, bytes.Length)
                    attributeValues.Add(bytes)
                Else
                    attributeValues.AddRange(attribute.StringValueArray)
                End If
                values(attribute.Name) = attributeValues
            Next
        End Sub

        Public Function Contains(propertyName As String) As Boolean
            Return values.ContainsKey(propertyName)
        End Function

        Default Public ReadOnly Property Item(propertyName As String) As PropertyValueCollection
            Get
                Dim found As PropertyValueCollection = Nothing
                Return If(values.TryGetValue(propertyName, found), found, New PropertyValueCollection())
            End Get
        End Property
    End Class

    ''' <summary>The entry at LDAP://host[/DN]; with no DN, the server's defaultNamingContext, as ADSI
    ''' binds. A simple bind with the given user name stands in for Secure. Connections are shared and
    ''' kept open, so Dispose has nothing to close.</summary>
    Public Class DirectoryEntry
        Implements IDisposable

        Private Shared ReadOnly connections As New Dictionary(Of String, LdapConnection)
        Friend ReadOnly Host As String
        Friend ReadOnly UserName As String
        Friend ReadOnly Password As String
        Friend DistinguishedName As String
        Private loadedProperties As PropertyCollection

        Public Sub New(path As String, username As String, password As String, authenticationType As AuthenticationTypes)
            Dim hostAndDN As String() = path.Substring("LDAP://".Length).Split({"/"c}, 2)
            Host = hostAndDN(0)
            DistinguishedName = If(hostAndDN.Length = 2, hostAndDN(1), "")
            Me.UserName = username
            Me.Password = password
        End Sub

        ''' <summary>The bound connection for this host and account, opened once and kept open:
        ''' closing one makes Novell's reader thread throw an unhandled exception, which ends the
        ''' process.</summary>
        Friend Function Connect() As LdapConnection
            Dim connection As LdapConnection = Nothing
            SyncLock connections
                Dim key As String = Host & vbLf & UserName & vbLf & Password
                If Not connections.TryGetValue(key, connection) OrElse Not connection.Connected Then
                    connection = New LdapConnection()
                    connection.Connect(Host, 389)
                    connection.Bind(UserName, Password)
                    connections(key) = connection
                End If
            End SyncLock
            If DistinguishedName = "" Then DistinguishedName = connection.Read("").getAttribute("defaultNamingContext").StringValue
            Return connection
        End Function

        Public ReadOnly Property Properties As PropertyCollection
            Get
                If loadedProperties Is Nothing Then loadedProperties = New PropertyCollection(Connect().Read(DistinguishedName))
                Return loadedProperties
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Searches below an entry. PageSize is kept as data: the results come from one search,
    ''' within the server's size limit.</summary>
    Public Class DirectorySearcher
        Implements IDisposable

        Private ReadOnly searchRoot As DirectoryEntry

        Public Sub New(searchRoot As DirectoryEntry)
            Me.searchRoot = searchRoot
        End Sub

        Public Property PageSize As Integer
        Public Property SearchScope As SearchScope = SearchScope.Subtree
        Public Property Filter As String

        ''' <summary>The entries found; continuation references are skipped.</summary>
        Public Function FindAll() As SearchResultCollection
            Dim results As LdapSearchResults = searchRoot.Connect().Search(searchRoot.DistinguishedName, SearchScope, Filter, Nothing, False)
            Dim found As New SearchResultCollection()
            While results.hasMore()
                Try
                    found.Add(New SearchResult(searchRoot, results.next()))
                Catch ex As LdapReferralException
                End Try
            End While
            Return found
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The results of one search, read in full, so Dispose has no handle to free.</summary>
    Public Class SearchResultCollection
        Inherits List(Of SearchResult)
        Implements IDisposable

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SearchResult
        Private ReadOnly searchRoot As DirectoryEntry
        Private ReadOnly entryDN As String

        Friend Sub New(searchRoot As DirectoryEntry, entry As LdapEntry)
            Me.searchRoot = searchRoot
            entryDN = entry.DN
            Properties = New PropertyCollection(entry)
        End Sub

        Public ReadOnly Property Properties As PropertyCollection

        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry("LDAP://" & searchRoot.Host & "/" & entryDN, searchRoot.UserName, searchRoot.Password, AuthenticationTypes.Secure)
        End Function
    End Class

End Namespace
