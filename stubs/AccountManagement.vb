' Stand-in for System.DirectoryServices.AccountManagement, which Mono lacks: the members that the page
' calls, reading the directory through the System.DirectoryServices stand-in.
Namespace System.DirectoryServices.AccountManagement

    Public Enum ContextType
        Domain
    End Enum

    Public Enum IdentityType
        DistinguishedName
    End Enum

    ''' <summary>A domain, reached by its name with the given account. Its entries' connections are
    ''' shared and kept open, so Dispose has nothing to close.</summary>
    Public Class PrincipalContext
        Implements IDisposable

        Private ReadOnly name As String
        Private ReadOnly userName As String
        Private ReadOnly password As String

        Public Sub New(contextType As ContextType, name As String, userName As String, password As String)
            Me.name = name
            Me.userName = userName
            Me.password = password
        End Sub

        ''' <summary>The entry at that DN of this domain; "" for the domain's own.</summary>
        Friend Function GetEntry(distinguishedName As String) As DirectoryEntry
            Return New DirectoryEntry("LDAP://" & name & If(distinguishedName = "", "", "/" & distinguishedName), userName, password, AuthenticationTypes.Secure)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A directory object, read from its entry.</summary>
    Public Class Principal
        Implements IDisposable

        Friend ReadOnly Entry As DirectoryEntry

        Friend Sub New(context As PrincipalContext, entry As DirectoryEntry)
            Me.Context = context
            Me.Entry = entry
        End Sub

        Public ReadOnly Property Context As PrincipalContext

        Protected Function ReadValue(attributeName As String) As String
            Return CStr(Entry.Properties(attributeName).Value)
        End Function

        Public ReadOnly Property DistinguishedName As String
            Get
                Return ReadValue("distinguishedName")
            End Get
        End Property

        ''' <summary>The most specific objectClass: the last one the directory lists.</summary>
        Public ReadOnly Property StructuralObjectClass As String
            Get
                Dim classes As PropertyValueCollection = Entry.Properties("objectClass")
                Return CStr(classes(classes.Count - 1))
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return ReadValue("name")
            End Get
        End Property

        Public ReadOnly Property Sid As SecurityIdentifier
            Get
                Return New SecurityIdentifier(DirectCast(Entry.Properties("objectSid").Value, Byte()), 0)
            End Get
        End Property

        Public Function GetUnderlyingObject() As Object
            Return Entry
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Entry.Dispose()
        End Sub
    End Class

    Public Class GroupPrincipal
        Inherits Principal

        Private Sub New(context As PrincipalContext, entry As DirectoryEntry)
            MyBase.New(context, entry)
        End Sub

        ''' <summary>The group whose SID has this S-1-… form; Nothing when no group has it.</summary>
        Public Shared Function FindByIdentity(context As PrincipalContext, identityValue As String) As GroupPrincipal
            Using searcher As New DirectorySearcher(context.GetEntry(""))
                searcher.Filter = "(&(objectClass=group)(objectSid=" & New SecurityIdentifier(identityValue).Value & "))"
                Dim found As List(Of SearchResult) = searcher.FindAll()
                Return If(found.Count = 0, Nothing, New GroupPrincipal(context, found(0).GetDirectoryEntry()))
            End Using
        End Function

        ''' <summary>The direct members, from the group's member attribute.</summary>
        Public Function GetMembers() As List(Of Principal)
            Dim members As New List(Of Principal)
            For Each memberDN As String In Entry.Properties("member")
                members.Add(New Principal(Context, Context.GetEntry(memberDN)))
            Next
            Return members
        End Function
    End Class

    Public Class UserPrincipal
        Inherits Principal

        Private Sub New(context As PrincipalContext, entry As DirectoryEntry)
            MyBase.New(context, entry)
        End Sub

        ''' <summary>The user at that distinguished name; Nothing when there is none.</summary>
        Public Shared Function FindByIdentity(context As PrincipalContext, identityType As IdentityType, identityValue As String) As UserPrincipal
            Dim user As New UserPrincipal(context, context.GetEntry(identityValue))
            Try
                Return If(user.StructuralObjectClass = "user", user, Nothing)
            Catch ex As LdapException When ex.ResultCode = LdapException.NO_SUCH_OBJECT
                Return Nothing
            End Try
        End Function

        Public ReadOnly Property DisplayName As String
            Get
                Return ReadValue("displayName")
            End Get
        End Property

        Public ReadOnly Property GivenName As String
            Get
                Return ReadValue("givenName")
            End Get
        End Property

        Public ReadOnly Property Surname As String
            Get
                Return ReadValue("sn")
            End Get
        End Property

        Public ReadOnly Property EmailAddress As String
            Get
                Return ReadValue("mail")
            End Get
        End Property

        Public ReadOnly Property SamAccountName As String
            Get
                Return ReadValue("sAMAccountName")
            End Get
        End Property

        ''' <summary>From userAccountControl's disabled bit (2); Nothing when it can't be read.</summary>
        Public ReadOnly Property Enabled As Boolean?
            Get
                Dim control As String = ReadValue("userAccountControl")
                Return If(control Is Nothing, New Boolean?(), (CInt(control) And 2) = 0)
            End Get
        End Property
    End Class

End Namespace
