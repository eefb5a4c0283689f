''' <summary>
''' The page's jobs, through the site that tests/run.sh starts: the directory and the database hold
''' the seed data that README lists.
''' </summary>
Public Class PageTests
    ''' <summary>
    ''' Every test except the redirect test signs in with the same security administrator account.
    ''' </summary>
    Private Shared Function SignIn(Optional query As String = "") As Browser
        Return New Browser("corp\alice", "alice-pass", query)
    End Function

    ''' <summary>
    ''' The text is escaped so the backslash in an account name matches literally. Occurrences are
    ''' counted without overlap.
    ''' </summary>
    Private Shared Function CountOf(text As String, part As String) As Integer
        Return Regex.Matches(text, Regex.Escape(part)).Count
    End Function

    <Fact>
    Public Sub SecurityAdministratorOpensThePageOnTheDefaultDomain()
        Dim page As Browser = SignIn()
        Assert.Equal(HttpStatusCode.OK, page.Response.StatusCode)
        ' The list must hold exactly the two expected domains, in order, with the default one
        ' selected, and a third domain name must not appear anywhere.
        Assert.Contains("<option value=""CORP"" selected=""selected"">corp.example.test</option><option value=""LAB"">lab.example.test</option>", page.Html)
        Assert.DoesNotContain("old.example.test", page.Html)
        ' The LDAP path box is filled from the selected domain.
        Assert.Contains("value=""LDAP://DC=corp,DC=example,DC=test"" maxlength=""100"" name=""ADDomainLDAP""", page.Html)
        Assert.Matches("(?s)<head id=""Head1"">.*<style type=""text/css"">.*</head>", page.Html)
    End Sub

    <Fact>
    Public Sub AnyoneElseIsRedirected()
        Dim page As New Browser("corp\bob", "bob-pass")
        ' The Found status is visible only because the client does not follow redirects.
        Assert.Equal(HttpStatusCode.Found, page.Response.StatusCode)
        Assert.Equal("/error/nonsecurityadmin.aspx", page.Response.Headers.Location.OriginalString)
        ' Posting back the page's form runs its handlers too, so the check holds there as well.
        page.Html = SignIn().Html
        ' This client still sends the other user's credentials, while the administrator's Html
        ' supplies a valid form to post.
        page.Search("finance")
        Assert.Equal(HttpStatusCode.Found, page.Response.StatusCode)
        Assert.Equal("/error/nonsecurityadmin.aspx", page.Response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub SearchListsTheMatchingGroupsInAscendingOrder()
        Dim page As Browser = SignIn().Search("finance")
        ' Exact array equality checks both which groups matched and their order.
        Assert.Equal({"Finance Managers", "Finance Staff"}, page.Groups)
        Assert.Contains(">Status: Records found<", page.Status)
    End Sub

    <Fact>
    Public Sub SearchWithoutMatchOrWithTheWildcardAlone()
        Dim page As Browser = SignIn().Search("zzz")
        Assert.Empty(page.Groups)
        Assert.Contains(">Status: Security Group not found<", page.Status)
        ' A lone asterisk is rejected, and the status turns red.
        page.Search("*")
        Assert.Equal("<span id=""StatusLabel"" style=""color:Red;"">Status: Wildcard queries are not possible when searching your domain.</span>", page.Status)
    End Sub

    <Fact>
    Public Sub PickingAGroupListsEachMemberWithItsOwnDetails()
        Dim details As String = SignIn().Search("finance").Pick("Finance Staff").Details
        ' An empty attribute prints as nothing after its equals sign. A disabled account is still
        ' listed, with Account Enabled = False.
        Assert.Contains("UserName=corp\alice, GivenName=Alice, Surname=Archer, EmailAddress=alice@corp.example.test, DisplayName = Alice Archer, SamAccountName = alice, Department = Finance, Office = , Account Enabled = True</strong>", details)
        Assert.Contains("UserName=corp\dave, GivenName=Dave, Surname=Diaz, EmailAddress=, DisplayName = Dave Diaz, SamAccountName = dave, Department = , Office = London, Account Enabled = True</strong>", details)
        Assert.Contains("UserName=corp\bob, GivenName=Bob, Surname=Baker, EmailAddress=, DisplayName = Bob Baker, SamAccountName = bob, Department = , Office = , Account Enabled = False</strong>", details)
        ' The member is listed exactly once, and four members are listed in total.
        Assert.Equal(1, CountOf(details, "UserName=corp\carol, GivenName=Carol, Surname=Chen,"))
        Assert.Equal(4, CountOf(details, "UserName="))
    End Sub

    <Fact>
    Public Sub AGroupReachedThroughTwoParentsIsWalkedOnce()
        Dim details As String = SignIn().Search("all staff").Pick("All Staff").Details
        ' Even though the group is reached twice, the shared member appears once and the total
        ' stays four.
        Assert.Equal(1, CountOf(details, "UserName=corp\carol,"))
        Assert.Equal(4, CountOf(details, "UserName="))
    End Sub

    <Fact>
    Public Sub IgnoreSkipsReadingThatField()
        Dim details As String = SignIn("?Ignore=Surname").Search("finance").Pick("Finance Staff").Details
        Assert.Contains("UserName=corp\alice, GivenName=Alice, Surname=, EmailAddress=alice@corp.example.test,", details)
        ' No member's surname is read, so none of the other members' surnames appears.
        Assert.Equal(0, CountOf(details, "Surname=D") + CountOf(details, "Surname=B") + CountOf(details, "Surname=C"))
    End Sub

    <Fact>
    Public Sub ChangingTheDomainReplacesItsPathAndAccount()
        Dim page As Browser = SignIn().ChangeDomain("LAB")
        Assert.Contains("<option value=""LAB"" selected=""selected"">", page.Html)
        Assert.Contains("value=""LDAP://DC=lab,DC=example,DC=test""", page.Html)
        ' Searching the other domain fails, so Details shows the query error and the list is
        ' empty. Switching back restores both the path and the results.
        Assert.Contains("Error executing function 'QueryADGroup()'", page.Search("finance").Details)
        Assert.Empty(page.Groups)
        page.ChangeDomain("CORP")
        Assert.Contains("value=""LDAP://DC=corp,DC=example,DC=test""", page.Html)
        Assert.Equal({"Finance Managers", "Finance Staff"}, page.Search("finance").Groups)
    End Sub

    <Fact>
    Public Sub ClearResultsEmptiesTheDetailsAndTheSelection()
        Dim page As Browser = SignIn().Search("finance").Pick("Finance Managers")
        ' The rlbSelected class marks the picked item.
        Assert.Contains("rlbItem rlbSelected", page.Html)
        page.Click("ClearButton")
        ' Clearing empties the details and drops the selection but keeps the search results.
        Assert.Equal("", page.Details)
        Assert.DoesNotContain("rlbItem rlbSelected", page.Html)
        Assert.Equal({"Finance Managers", "Finance Staff"}, page.Groups)
    End Sub

    <Fact>
    Public Sub CancelGoesBackToTheSecurityGroups()
        Dim page As Browser = SignIn().Click("ReturnButton")
        ' The return button answers with a redirect to the security groups page.
        Assert.Equal(HttpStatusCode.Found, page.Response.StatusCode)
        Assert.Equal("/admin/securitygroups/default.aspx", page.Response.Headers.Location.OriginalString)
    End Sub
End Class
