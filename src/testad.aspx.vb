' An admin test page that searches a chosen Active Directory domain for groups whose name contains
' the typed text, then walks a selected group's membership, nested groups included, and writes
' each user's attributes into a debug label. On first load the domain list is filled from the
' application database, and the default domain's privileged account credentials are put in
' session. Both the LDAP search and the membership walk bind with those session credentials, so a
' domain must have been loaded or picked first. Each listed group carries its SID as its value,
' and the walk records visited SIDs in a per-request table to stop repeat visits.
Imports System.Web
Imports System.Web.Caching
Imports System.IO
Imports System.IO.File
Imports System.Reflection
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Configuration
Imports System.Collections
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Net
Imports System.Security.Principal

Public Class admin_securitygroups_testad
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Designer-declared page controls; WithEvents lets the Handles clauses below attach the click
    ''' and selection handlers.
    ''' </summary>
    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents RadTabStrip1 As Global.Telerik.Web.UI.RadTabStrip
    Protected WithEvents SecurityGroupLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents SecurityGroupName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SearchButton As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ADDomainComboBox As Global.Telerik.Web.UI.RadComboBox
    Protected WithEvents ADDomainLDAP As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents loadingImage1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents RadAjaxLoadingPanel1 As Global.Telerik.Web.UI.RadAjaxLoadingPanel
    Protected WithEvents SecurityGroupListBox As Global.Telerik.Web.UI.RadListBox
    Protected WithEvents RadAjaxPanel1 As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents DebugLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents RadAjaxPanel2 As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents SecurityGroupDetailsPage As Global.Telerik.Web.UI.RadPageView
    Protected WithEvents RadMultiPage1 As Global.Telerik.Web.UI.RadMultiPage
    Protected WithEvents StatusLabel As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ClearButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents ReturnButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Numbers the debug entries appended to DebugLabel; it is reset to 0 only when a new group is
    ''' chosen, so the numbers run across one whole walk, recursive calls included.
    ''' </summary>
    Dim DebugCounter As Integer = 0
    Dim WindowsSyncUserID As String = ""
    Dim WindowsSyncPassword As String = ""
    ''' <summary>
    ''' Visited set of group SIDs for the membership walk. A new page instance serves each request,
    ''' so the table starts empty every time and Page_Load must add its single column before any row
    ''' is added.
    ''' </summary>
    Public SecurityGroupProcessed As DataTable = New DataTable()

    ''' <summary>
    ''' Typed access to the request's profile and application objects through the current context.
    ''' </summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Passwordstate.SecurityAdmin.QueryIfSecurityAdminRole("PS Security Groups") = False Then
            ' Checked on postbacks too. True ends the request here, so nothing below runs for users
            ' without the role.
            Response.Redirect("/error/nonsecurityadmin.aspx", True)
        End If

        ' Styling and the domain list are built only on the first request; postbacks keep the
        ' controls' earlier contents.
        If Not Page.IsPostBack Then

            litHead.Text = Environment.NewLine + Passwordstate.Common.ReturnCSSStyling()

            SecurityGroupProcessed.Columns.Add("ObjectSID")

            QueryADDomains()
        Else
            ' Needed on postbacks as well, because the membership walk runs on a postback and adds
            ' rows to a table that has just been created.
            SecurityGroupProcessed.Columns.Add("ObjectSID")
        End If

    End Sub

    ''' <summary>
    ''' Stores one privileged account's user name and password in session for later LDAP binds. With
    ''' several rows the last one wins; with none, the session keeps whatever credentials it already
    ''' held.
    ''' </summary>
    Public Sub QueryPrivilegedAccountCredentials(ByVal PrivilegedAccountID As String)

        Dim DT As DataTable = New DataTable()

        DT = Passwordstate.PrivilegedAccount.QueryPrivilegedAccount(PrivilegedAccountID, "", True)

        For Each dRow As DataRow In DT.Rows

            ' Converting to a string turns a DBNull field into an empty string rather than
            ' throwing.
            Session("PrivilegedAccountUserName") = dRow("UserName").ToString()
            Session("PrivilegedAccountPassword") = dRow("Password").ToString()

        Next

        DT.Dispose()

    End Sub

    Public Sub QueryADDomains()
        ' Purpose: You can pass blank parameters to this function to return all ADDomainNetBIOS.

        Dim intCount As Integer = 0
        Dim DT As DataTable = New DataTable()
        Dim DefaultDomain As String = ""

        ' Each returned row supplies FQDN, NetBIOS name, LDAP path, a privileged account ID and a
        ' DefaultDomain flag for one domain.
        DT = Passwordstate.ActiveDirectory.QueryADDomains("", "", "True")

        If DT.Rows.Count = 0 Then
            HttpContext.Current.Session("FunctionCall") = "Page = " + Page.Request.Url.AbsolutePath + ", Method = " + System.Reflection.MethodBase.GetCurrentMethod().Name.ToString()
            ' Passing False lets the method go on, so DT is still disposed and the selection line
            ' below still runs.
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else
            Dim Item As Telerik.Web.UI.RadComboBoxItem

            For Each dRow As DataRow In DT.Rows

                Item = New Telerik.Web.UI.RadComboBoxItem()
                Item.Text = dRow("FQDN")
                Item.Value = dRow("ADDomainNetBIOS")
                ' The account ID and LDAP path ride on the item as attributes, so
                ' ADDomainComboBox_SelectedIndexChanged can reload credentials without another
                ' domain query.
                Item.Attributes.Add("PAReadID", dRow("PAReadID"))
                Item.Attributes.Add("ADDomainLDAP", dRow("ADDomainLDAP"))

                ' Inserting at the running count keeps the items in query order, the same as
                ' appending.
                ADDomainComboBox.Items.Insert(intCount, Item)
                intCount += 1

                ' A string compare against "True". If more than one row is flagged, the last
                ' flagged row sets the session credentials, the LDAP text and the selected item.
                If dRow("DefaultDomain") = "True" Then
                    DefaultDomain = dRow("ADDomainNetBIOS")
                    QueryPrivilegedAccountCredentials(dRow("PAReadID"))
                    ADDomainLDAP.Text = dRow("ADDomainLDAP")
                End If

            Next

        End If

        DT.Dispose()

        ' Selects the item whose value equals the default domain's NetBIOS name found in the loop.
        ADDomainComboBox.SelectedIndex = ADDomainComboBox.Items.IndexOf(ADDomainComboBox.Items.FindItemByValue(DefaultDomain))
    End Sub

    Public Sub QueryADGroup()
        ' Purpose: To query active directory for group names entered by the users

        If Not SecurityGroupName.Text = "" Then
            Try

                Dim FoundOne As Boolean = False
                ' The displayed FQDN, not the NetBIOS value, is the server part of the LDAP path.
                Dim FQDN As String = ADDomainComboBox.SelectedItem.Text

                Using entry As DirectoryEntry = New DirectoryEntry("LDAP://" + FQDN, Session("PrivilegedAccountUserName").ToString(), Session("PrivilegedAccountPassword").ToString(), AuthenticationTypes.Secure)
                    Using Searcher As DirectorySearcher = New DirectorySearcher(entry)

                        ' A nonzero page size makes the search paged, so results past the server's
                        ' per-query size limit are still returned.
                        Searcher.PageSize = 1000
                        Searcher.SearchScope = SearchScope.Subtree

                        Dim Name As String = LCase(SecurityGroupName.Text)
                        ' Backslash is escaped first so the escapes added after it are not escaped
                        ' again. Asterisks are left alone and still act as wildcards. Example:
                        ' typing "sales(eu" gives the filter
                        ' (&(objectClass=group)(cn=*sales\28eu*)).
                        Name = Name.Replace("\", "\5c").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
                        Searcher.Filter = "(&(objectClass=group)(cn=*" + Name + "*))"

                        Using results As SearchResultCollection = Searcher.FindAll()
                            For Each result As SearchResult In results
                                FoundOne = True

                                ' Reads the binary objectSID at offset 0 and turns it into its
                                ' S-1-... string form, which FindByIdentity later accepts.
                                Dim securityId As SecurityIdentifier = New SecurityIdentifier(DirectCast(result.Properties("objectSID")(0), Byte()), 0)
                                Dim objectSID As String = securityId.ToString()

                                ' Text is the group's name and value is its SID string;
                                ' SecurityGroupListBox_SelectedIndexChanged passes that value on
                                ' as the group to expand.
                                Dim Item As Telerik.Web.UI.RadListBoxItem = New Telerik.Web.UI.RadListBoxItem(result.Properties("name")(0).ToString(), objectSID)

                                Item.ImageUrl = "~/images/securitygroups_12x12.png"
                                SecurityGroupListBox.Items.Add(Item)

                            Next
                        End Using

                    End Using
                End Using

                If FoundOne = False Then
                    StatusLabel.Text = "Status: Security Group not found"
                Else
                    StatusLabel.Text = "Status: Records found"
                End If

            Catch ex As Exception
                ' Any failure, including missing session credentials, is written HTML-encoded to
                ' the debug label. The status label keeps its previous text.
                DebugLabel.Text = DebugLabel.Text + "<strong>Debug " & DebugCounter.ToString() & ": Error executing function 'QueryADGroup()'. Error Message = " + HttpUtility.HtmlEncode(ex.Message) + ", Stack trace = " + HttpUtility.HtmlEncode(ex.StackTrace) + "</strong><br><br>"
            End Try

        End If
    End Sub

    Protected Sub SearchButton_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles SearchButton.Click

        ' The list is cleared even when no search follows, as with the wildcard case or an empty
        ' name.
        SecurityGroupListBox.Items.Clear()

        ' Only input that is exactly "*" is refused; text such as "adm*" still reaches the search.
        If Not SecurityGroupName.Text = "*" Then

            QueryADGroup()
            ' Resets the colour that a refused wildcard attempt set to red.
            StatusLabel.ForeColor = Drawing.Color.Empty

        Else
            StatusLabel.Text = "Status: Wildcard queries are not possible when searching your domain."
            StatusLabel.ForeColor = Drawing.Color.Red
        End If

    End Sub

    ''' <summary>
    ''' Needs the visited table's column from Page_Load and credentials in session. It records each
    ''' group before walking it and recurses only into groups not yet recorded.
    ''' </summary>
    Public Sub QuerySecurityGroupMembership(ByVal strSecurityGroup As String, _
                                            ByVal FQDN As String, _
                                            ByVal ObjectSID As String)
        ' Purpose: This function is passed a Security Group ID, and recursively calls itself if members of the group are also groups themselves

        Dim ADDomainsTable As DataTable = New DataTable()

        ' Fetched again on every recursive call; it is handed to the user-ID helper below.
        ADDomainsTable = Passwordstate.ActiveDirectory.QueryAllDomainsSortedByFQDNLength()

        DebugCounter = DebugCounter + 1
        DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": ctx = New PrincipalContext(ContextType.Domain, FQDN, ADUserName, Password)<br><br>"

        DebugCounter = DebugCounter + 1
        DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": FQDN = " + HttpUtility.HtmlEncode(FQDN) + ", ObjectSID = " + HttpUtility.HtmlEncode(ObjectSID) + "<br><br>"

        ' The bind targets the domain passed in. For nested groups this is the member's own
        ' domain, so groups in other domains are opened there.
        Dim ctx As PrincipalContext = New PrincipalContext(ContextType.Domain, FQDN, Session("PrivilegedAccountUserName").ToString(), Session("PrivilegedAccountPassword").ToString())

        ' Identity lookup by SID string; Nothing leads to the debug entry at the end instead of a
        ' walk.
        Dim GrpPrinc As GroupPrincipal = GroupPrincipal.FindByIdentity(ctx, ObjectSID)

        If GrpPrinc IsNot Nothing Then

            ' Recorded as its walk starts, so each group is walked once, and a nested group that
            ' loops back to one already recorded is not walked again.
            SecurityGroupProcessed.Rows.Add(ObjectSID)

            DebugCounter = DebugCounter + 1
            DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": For Each p As Principal In GroupPrincipal.GetMembers()<br><br>"

            For Each p As Principal In GrpPrinc.GetMembers()

                Dim DisplayName As String = ""
                Dim GivenName As String = ""
                Dim Surname As String = ""
                Dim EmailAddress As String = ""
                Dim SamAccountName As String = ""

                Dim Department As String = ""
                Dim Office As String = ""
                Dim strUserID As String = ""
                Dim Enabled As Boolean

                DebugCounter = DebugCounter + 1
                DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": If p.StructuralObjectClass <> 'group' Then<br><br>"

                DebugCounter = DebugCounter + 1
                DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": p.DistinguishedName = " + HttpUtility.HtmlEncode(p.DistinguishedName.ToString()) + ", p.StructuralObjectClass = " + HttpUtility.HtmlEncode(p.StructuralObjectClass.ToString()) + "<br><br>"

                DebugCounter = DebugCounter + 1
                DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": p.Context = " + HttpUtility.HtmlEncode(p.Context.ToString()) + "<br><br>"

                ' Anything not of class "group" is tried as a user, looked up by distinguished
                ' name in the member's own context.
                If Not p.StructuralObjectClass = "group" Then

                    DebugCounter = DebugCounter + 1
                    DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": Dim user As UserPrincipal = UserPrincipal.FindByIdentity(p.Context, IdentityType.DistinguishedName, p.DistinguishedName)<br><br>"

                    Dim foundUser As UserPrincipal = UserPrincipal.FindByIdentity(p.Context, IdentityType.DistinguishedName, p.DistinguishedName)

                    If Not foundUser Is Nothing Then

                        ' Ignore names one attribute to skip, e.g. ?Ignore=Surname; the skipped field
                        ' stays blank, as do Department and Office when a user lacks them.
                        If Not Request.QueryString("Ignore") = "DisplayName" Then DisplayName = foundUser.DisplayName
                        If Not Request.QueryString("Ignore") = "GivenName" Then GivenName = foundUser.GivenName
                        If Not Request.QueryString("Ignore") = "Surname" Then Surname = foundUser.Surname
                        If Not Request.QueryString("Ignore") = "EmailAddress" Then EmailAddress = foundUser.EmailAddress

                        ' The underlying directory entry gives raw attributes that the user
                        ' principal object does not expose.
                        Dim ADUser As DirectoryEntry = TryCast(foundUser.GetUnderlyingObject(), DirectoryEntry)

                        If ADUser.Properties.Contains("department") Then Department = ADUser.Properties("department").Value.ToString()
                        If ADUser.Properties.Contains("physicalDeliveryOfficeName") Then Office = ADUser.Properties("physicalDeliveryOfficeName").Value.ToString()

                        Enabled = True

                        ' Enabled is a nullable Boolean whose ToString is empty when unset, so an
                        ' unknown state is reported as False.
                        If LCase(foundUser.Enabled.ToString()) = "true" Then
                            Enabled = True
                        Else
                            Enabled = False
                        End If

                        ' Skipping SamAccountName also leaves strUserID empty, because both are
                        ' set only inside this block.
                        If Not Request.QueryString("Ignore") = "SamAccountName" Then

                            DebugCounter = DebugCounter + 1
                            DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": Dim strUserID As String =  Passwordstate.ActiveDirectory.GetUsersDomainNetBIOSFromDistinguishedName(ADDomainsTable, strSamAccountName, p.DistinguishedName.ToString(), ....., ......)<br><br>"

                            SamAccountName = foundUser.SamAccountName
                            strUserID = Passwordstate.ActiveDirectory.GetUsersDomainNetBIOSFromDistinguishedName(ADDomainsTable, SamAccountName, p.DistinguishedName.ToString(), Session("PrivilegedAccountUserName").ToString(), Session("PrivilegedAccountPassword").ToString())

                            If strUserID = "" Then
                                strUserID = LCase(GetUsersNetBIOSDomain(FQDN) + "\" + SamAccountName)
                            End If

                        End If

                        DebugCounter = DebugCounter + 1
                        DebugLabel.Text = DebugLabel.Text + "<strong>Debug " & DebugCounter.ToString() & ": UserName=" + HttpUtility.HtmlEncode(strUserID) + ", GivenName=" + HttpUtility.HtmlEncode(GivenName) + ", Surname=" + HttpUtility.HtmlEncode(Surname) + ", EmailAddress=" + HttpUtility.HtmlEncode(EmailAddress) + ", DisplayName = " + HttpUtility.HtmlEncode(DisplayName) + ", SamAccountName = " + HttpUtility.HtmlEncode(SamAccountName) + ", Department = " + HttpUtility.HtmlEncode(Department) + ", Office = " + HttpUtility.HtmlEncode(Office) + ", Account Enabled = " + Enabled.ToString() + "</strong><br><br>"

                        foundUser.Dispose()

                    Else

                        DebugCounter = DebugCounter + 1
                        DebugLabel.Text = DebugLabel.Text & DebugCounter & ": Else : If user IsNot Nothing Then <br><br>"

                    End If

                Else
                    'If the object is a GROUP object, then call this function again passing in the GROUP object ID.

                    DebugCounter = DebugCounter + 1
                    DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": strDomainName = GetDomainFQDN(FQDN)<br><br>"

                    ' Derives the nested group's domain from its own distinguished name, so the
                    ' recursive bind below goes to the right domain.
                    Dim GroupFQDN As String = Passwordstate.ActiveDirectory.GetDomainFQDN(p.DistinguishedName)

                    DebugCounter = DebugCounter + 1
                    DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": QuerySecurityGroupMembership(intSecurityGroupID, p.Name, FQDN, p.Sid.Value)<br><br>"

                    ' Example: if A contains B and B contains A, A is recorded and B is walked;
                    ' B's member A is already recorded, so the walk stops there.
                    If Not Passwordstate.Common.QueryValueExistsInDataTable(SecurityGroupProcessed, "ObjectSID", p.Sid.Value) Then
                        QuerySecurityGroupMembership(p.Name, GroupFQDN, p.Sid.Value)
                    End If

                End If

            Next

            GrpPrinc.Dispose()

        Else

            DebugCounter = DebugCounter + 1
            DebugLabel.Text = DebugLabel.Text + "Debug " & DebugCounter.ToString() & ": Else : If GroupPrincipal IsNot Nothing Then<br><br>"
        End If

        ctx.Dispose()

        ADDomainsTable.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the NetBIOS name stored for an FQDN in the ADDomains table, or an empty string when
    ''' no row matches; with several matches the last row read wins.
    ''' </summary>
    Public Function GetUsersNetBIOSDomain(ByVal FQDN As String) As String
        ' Purpose: To query the PasswordList DB for a users NetBIOS domain, rather than from AD because of AD/DNS cross-domain issues.

        Dim users_NetBIOSDomain As String = ""

        Using dbConnection As OleDbConnection = New OleDbConnection("Provider=SQLNCLI11;" + ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            dbConnection.Open()

            Dim strSQL As String = ""

            strSQL = "SELECT * FROM [ADDomains] WHERE (FQDN = ?)"

            Using dbCommand As OleDbCommand = New OleDbCommand(strSQL, dbConnection)
                ' OleDb binds "?" markers by position, so the parameter name plays no part. A
                ' Nothing FQDN is sent as an empty string and matches no ordinary row.
                dbCommand.Parameters.AddWithValue("@FQDN", If(FQDN, ""))
                Using objDR As OleDbDataReader = dbCommand.ExecuteReader()

                    If objDR.HasRows Then
                        While (objDR.Read())

                            users_NetBIOSDomain = objDR("ADDomainNetBIOS").ToString()

                        End While

                    End If

                End Using
            End Using
        End Using

        GetUsersNetBIOSDomain = users_NetBIOSDomain
    End Function

    Protected Sub SecurityGroupListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecurityGroupListBox.SelectedIndexChanged
        ' Any earlier output is cleared; with no selection the handler stops here, before a walk.
        DebugLabel.Text = ""

        If SecurityGroupListBox.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        DebugCounter = 0
        DebugLabel.Text = ""
        ' The selected item's value is the SID string set in QueryADGroup, and the walk binds to
        ' the FQDN shown in the domain list.
        Session("SecurityGroupName") = SecurityGroupName.Text
        QuerySecurityGroupMembership(Session("SecurityGroupName"), ADDomainComboBox.SelectedItem.Text, SecurityGroupListBox.SelectedValue)
    End Sub

    Protected Sub ClearButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        DebugLabel.Text = ""
        ' Only the list selection is cleared; the search results stay listed.
        SecurityGroupListBox.ClearSelection()
    End Sub

    Protected Sub ReturnButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReturnButton.Click
        Response.Redirect("/admin/securitygroups/default.aspx")
    End Sub

    Protected Sub ADDomainComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.Web.UI.RadComboBoxSelectedIndexChangedEventArgs) Handles ADDomainComboBox.SelectedIndexChanged

        ' Reloads the session credentials from the account ID stored on the chosen item, so later
        ' searches and walks bind as that domain's account.
        QueryPrivilegedAccountCredentials(ADDomainComboBox.SelectedItem.Attributes("PAReadID"))
        ADDomainLDAP.Text = ADDomainComboBox.SelectedItem.Attributes("ADDomainLDAP")

    End Sub

End Class
