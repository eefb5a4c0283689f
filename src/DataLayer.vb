' The data layer that the code-behind calls: its styling, the security administrators, the privileged
' accounts and the Active Directory domains, read from the database of the connection string that
' web.config names, through the provider that it names.
Namespace Passwordstate

    Public Module Common

        ''' <summary>The style element that the page puts into its head.</summary>
        Public Function ReturnCSSStyling() As String
            Return "<style type=""text/css"">" & vbCrLf &
                "    body { font-family: Segoe UI, Arial, sans-serif; font-size: 13px; }" & vbCrLf &
                "    .pageTitle { font-size: 18px; font-weight: bold; }" & vbCrLf &
                "    .requiredField { color: red; }" & vbCrLf &
                "    .stLink2 { margin-left: 12px; }" & vbCrLf &
                "    .rtsTab { display: inline-block; padding: 4px 12px; }" & vbCrLf &
                "    .rtsSelected { border-bottom: 2px solid #1c6ea4; font-weight: bold; }" & vbCrLf &
                "    .rlbItem { padding: 2px 4px; cursor: pointer; }" & vbCrLf &
                "    .rlbSelected { background-color: #c1dbfc; }" & vbCrLf &
                "</style>"
        End Function

        Public Function QueryValueExistsInDataTable(DT As DataTable, ColumnName As String, Value As String) As Boolean
            For Each dRow As DataRow In DT.Rows
                If dRow(ColumnName).ToString() = Value Then Return True
            Next
            Return False
        End Function

        ''' <summary>Runs the query with its values as the parameters @p0, @p1, … in that order.</summary>
        Friend Function QueryDataTable(strSQL As String, ParamArray values() As Object) As DataTable
            Dim settings As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("PasswordstateConnectionString")
            Dim DT As DataTable = New DataTable()
            Using dbConnection As DbConnection = DbProviderFactories.GetFactory(settings.ProviderName).CreateConnection()
                dbConnection.ConnectionString = settings.ConnectionString
                Using dbCommand As DbCommand = dbConnection.CreateCommand()
                    dbCommand.CommandText = strSQL
                    For index As Integer = 0 To values.Length - 1
                        Dim parameter As DbParameter = dbCommand.CreateParameter()
                        parameter.ParameterName = "@p" & index
                        parameter.Value = values(index)
                        dbCommand.Parameters.Add(parameter)
                    Next
                    dbConnection.Open()
                    Using objDR As DbDataReader = dbCommand.ExecuteReader()
                        DT.Load(objDR)
                    End Using
                End Using
            End Using
            Return DT
        End Function

    End Module

    Public Module SecurityAdmin

        ''' <summary>Whether the signed-in user holds that security-administrator role.</summary>
        Public Function QueryIfSecurityAdminRole(RoleName As String) As Boolean
            Return QueryDataTable("SELECT UserName FROM SecurityAdmins WHERE LOWER(UserName) = LOWER(@p0) AND RoleName = @p1", HttpContext.Current.User.Identity.Name, RoleName).Rows.Count > 0
        End Function

    End Module

    Public Module PrivilegedAccount

        ''' <summary>The account's UserName and Password; a blank UserName doesn't filter, and the
        ''' Password column is filled only when ReturnPassword is True.</summary>
        Public Function QueryPrivilegedAccount(PrivilegedAccountID As String, UserName As String, ReturnPassword As Boolean) As DataTable
            Return QueryDataTable("SELECT UserName, " & If(ReturnPassword, "Password", "'' AS Password") & " FROM PrivilegedAccounts WHERE PrivilegedAccountID = @p0 AND (@p1 = '' OR UserName = @p1)", PrivilegedAccountID, UserName)
        End Function

    End Module

    Public Module ActiveDirectory

        ''' <summary>The domains, by FQDN; blank parameters don't filter, and "True" in Enabled keeps
        ''' the enabled domains only.</summary>
        Public Function QueryADDomains(ADDomainNetBIOS As String, FQDN As String, Enabled As String) As DataTable
            Return QueryDataTable("SELECT ADDomainNetBIOS, FQDN, ADDomainLDAP, PAReadID, DefaultDomain FROM ADDomains WHERE (@p0 = '' OR ADDomainNetBIOS = @p0) AND (@p1 = '' OR FQDN = @p1) AND (@p2 <> 'True' OR Enabled = 1) ORDER BY FQDN", ADDomainNetBIOS, FQDN, Enabled)
        End Function

        Public Function QueryAllDomainsSortedByFQDNLength() As DataTable
            Return QueryDataTable("SELECT * FROM ADDomains ORDER BY LENGTH(FQDN) DESC")
        End Function

        ''' <summary>The DN's DC= parts joined by dots: CN=x,DC=corp,DC=example,DC=test gives
        ''' corp.example.test.</summary>
        Public Function GetDomainFQDN(DistinguishedName As String) As String
            Dim parts As New List(Of String)
            For Each part As String In DistinguishedName.Split(","c)
                If part.Trim().StartsWith("DC=", StringComparison.OrdinalIgnoreCase) Then parts.Add(part.Trim().Substring(3))
            Next
            Return String.Join(".", parts)
        End Function

        ''' <summary>netbios\samaccountname, lower case, of the first domain in the table whose FQDN the
        ''' DN's domain ends with, so a child domain sorted ahead of its parent wins; "" when none.</summary>
        Public Function GetUsersDomainNetBIOSFromDistinguishedName(ADDomainsTable As DataTable, SamAccountName As String, DistinguishedName As String, UserName As String, Password As String) As String
            Dim DomainFQDN As String = LCase(GetDomainFQDN(DistinguishedName))
            For Each dRow As DataRow In ADDomainsTable.Rows
                Dim FQDN As String = LCase(dRow("FQDN").ToString())
                If DomainFQDN = FQDN OrElse DomainFQDN.EndsWith("." & FQDN) Then Return LCase(dRow("ADDomainNetBIOS").ToString() & "\" & SamAccountName)
            Next
            Return ""
        End Function

    End Module

End Namespace
