' Builds the page for looking up Active Directory security groups entirely in code. The
' constructor loads shared static data. FrameworkInitialize then points the page at a shared
' string resource and calls __BuildControlTree, which nests the head, form, ajax managers, panels,
' tabs and inputs by adding each child to its parent in render order. Each __BuildControl method
' creates one control, stores it in the matching base-class field, sets its properties, attaches
' its children and returns it to its caller. Long static HTML runs come from back-to-back slices
' of the string resource, so their offsets must stay in the order the tree reads them. Telerik
' ajax settings decide which panels a postback from each trigger control refreshes.
Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Derives from admin_securitygroups_testad. The builder methods fill that class's fields (litHead,
''' SecurityGroupListBox, MainPanel and the rest), so base-class code can reach the live controls.
''' </summary>
Public Class admin_securitygroups_testad_aspx
    Inherits Global.admin_securitygroups_testad

    ''' <summary>
    ''' Shared by all instances of the page. It is set only after both shared fields below are
    ''' filled, so later constructions skip the load.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the string resource read in the constructor. FrameworkInitialize passes it to
    ''' SetStringResourcePointer before any resource slice is read.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Wrapped list of the markup file and its code file. It is registered on each request in
    ''' FrameworkInitialize, so both files are tracked as dependencies of the page.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' Set before the tree is built, so ~ paths such as the image and stylesheet URLs resolve
        ' relative to this page's location.
        Me.AppRelativeVirtualPath = "~/admin/securitygroups/testad.aspx"
        ' The static load runs while the flag is false; the flag is set last, after the resource
        ' and the dependency list are stored.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' dependencies(1) declares two elements, indices 0 and 1: the markup file and its code
            ' file.
            Dim dependencies(1) As String
            dependencies(0) = "~/admin/securitygroups/testad.aspx"
            dependencies(1) = "~/admin/securitygroups/testad.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Returning False means methods such as Page_Load are not bound to page events by name. Any
    ''' event handling must be wired explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stylesheet link for the head. Rel and type are set through IAttributeAccessor as plain
    ''' attributes, while Href uses the typed property so the ~ path resolves.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlLink
        Dim ctrl As New HtmlLink()
        ctrl.Href = "~/App_Themes/stylesheet-8000.css"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Empty title element added to the head, so a title tag renders even when no text is set.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim ctrl As New HtmlTitle()
        Return ctrl
    End Function

    ''' <summary>
    ''' Literal placed in the head after the title. Keeping it in litHead lets the base class write
    ''' extra head markup into it at run time.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllitHead() As Literal
        Dim ctrl As New Literal()
        litHead = ctrl
        ctrl.ID = "litHead"
        Return ctrl
    End Function

    ''' <summary>
    ''' Code block in the head. SetRenderMethodDelegate makes its output come from
    ''' __RenderRadCodeBlock1 at render time, not from child controls.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
        Dim ctrl As New Telerik.Web.UI.RadCodeBlock()
        RadCodeBlock1 = ctrl
        ctrl.ID = "RadCodeBlock1"
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderRadCodeBlock1))
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the head script as five pieces in order: resource bytes 0 to 333, the list box
    ''' ClientID, an inline fragment, the ClientID again, then resource bytes 334 to 615. ClientID
    ''' is read at render time because it depends on where SecurityGroupListBox sits among its
    ''' naming containers. The slices run back to back: 0+334 = 334, and 334+282 = 616, where the
    ''' page view's first slice begins.
    ''' </summary>
    Private Sub __RenderRadCodeBlock1(__w As HtmlTextWriter, parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 0, 334, True)
        __w.Write(SecurityGroupListBox.ClientID)
        ' The fragment first closes a string and call left open by the preceding output. It then
        ' ends a function that clears a list's items and returns true, and opens doSomething,
        ' which looks up the list box with $find using the client ID written next. The list box
        ' names doSomething as its client selection handler.
        __w.Write(""");" & vbCrLf & "            var items = list.get_items();" & vbCrLf & "            items.clear();" & vbCrLf & "            return true;" & vbCrLf & "        }" & vbCrLf & "    }" & vbCrLf & "    " & vbCrLf & "    function doSomething() {" & vbCrLf & "        listBox1 = $find(""")
        __w.Write(SecurityGroupListBox.ClientID)
        Me.WriteUTF8ResourceString(__w, 334, 282, True)
    End Sub

    ''' <summary>
    ''' Assembles the head in its final order: stylesheet link, the jQuery and site library script
    ''' includes, the title, litHead, then the code block. Changing the order of the
    ''' AddParsedSubObject calls changes the order of the rendered head.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlHead1() As HtmlHead
        ' The constructor argument is the tag name the element renders with.
        Dim ctrl As New HtmlHead("head")
        Head1 = ctrl
        ctrl.ID = "Head1"
        Dim link As HtmlLink = __BuildControl__control2()
        Dim pageTitle As HtmlTitle
        Dim literal As Literal
        Dim codeBlock As Telerik.Web.UI.RadCodeBlock
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(link)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8000.min.js""></script>" & vbCrLf & "    "))
        pageTitle = __BuildControl__control3()
        parser.AddParsedSubObject(pageTitle)
        literal = __BuildControllitHead()
        parser.AddParsedSubObject(literal)
        codeBlock = __BuildControlRadCodeBlock1()
        parser.AddParsedSubObject(codeBlock)
        Return ctrl
    End Function

    ''' <summary>
    ''' Script manager for the form. AsyncPostBackTimeout is in seconds, so 3600 lets an async
    ''' postback run up to an hour before the client stops waiting.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
        Dim ctrl As New Telerik.Web.UI.RadScriptManager()
        RadScriptManager1 = ctrl
        ctrl.ID = "RadScriptManager1"
        ctrl.AsyncPostBackTimeout = 3600
        Return ctrl
    End Function

    ''' <summary>
    ''' Update target for the search trigger: MainPanel, with RadAjaxLoadingPanel1 shown while it
    ''' reloads.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "MainPanel"
        ctrl.LoadingPanelID = "RadAjaxLoadingPanel1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the update list owned by the setting passed in, rather than creating a new collection.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control6(__ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        Dim updated As Telerik.Web.UI.AjaxUpdatedControl = __BuildControl__control7()
        __ctrl.Add(updated)
    End Sub

    ''' <summary>
    ''' Setting for SearchButton: its postbacks refresh MainPanel through the target built in
    ''' __BuildControl__control7.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As Telerik.Web.UI.AjaxSetting
        Dim ctrl As New Telerik.Web.UI.AjaxSetting()
        ctrl.AjaxControlID = "SearchButton"
        __BuildControl__control6(ctrl.UpdatedControls)
        Return ctrl
    End Function

    ''' <summary>
    ''' RadAjaxPanel1 as a target, with the shared loading panel shown during the update.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadAjaxPanel1"
        ctrl.LoadingPanelID = "RadAjaxLoadingPanel1"
        Return ctrl
    End Function

    ''' <summary>
    ''' RadAjaxPanel2 as a target, with no loading panel set.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadAjaxPanel2"
        Return ctrl
    End Function

    ''' <summary>
    ''' Inline render mode makes the update wrapper a span instead of a block element, so refreshing
    ''' this target does not break the surrounding line layout.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "Password"
        ctrl.UpdatePanelRenderMode = UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(__ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        Dim firstUpdated As Telerik.Web.UI.AjaxUpdatedControl = __BuildControl__control10()
        __ctrl.Add(firstUpdated)
        Dim secondUpdated As Telerik.Web.UI.AjaxUpdatedControl = __BuildControl__control11()
        __ctrl.Add(secondUpdated)
        Dim thirdUpdated As Telerik.Web.UI.AjaxUpdatedControl = __BuildControl__control12()
        __ctrl.Add(thirdUpdated)
    End Sub

    ''' <summary>
    ''' Setting for EnumerateButton: one postback refreshes RadAjaxPanel1, RadAjaxPanel2 and
    ''' Password, added in that order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As Telerik.Web.UI.AjaxSetting
        Dim ctrl As New Telerik.Web.UI.AjaxSetting()
        ctrl.AjaxControlID = "EnumerateButton"
        __BuildControl__control9(ctrl.UpdatedControls)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "MainPanel"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control14(__ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        Dim updated As Telerik.Web.UI.AjaxUpdatedControl = __BuildControl__control15()
        __ctrl.Add(updated)
    End Sub

    ''' <summary>
    ''' Setting for ClearButton: it refreshes the whole MainPanel. control15 sets no loading panel,
    ''' so none is shown.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As Telerik.Web.UI.AjaxSetting
        Dim ctrl As New Telerik.Web.UI.AjaxSetting()
        ctrl.AjaxControlID = "ClearButton"
        __BuildControl__control14(ctrl.UpdatedControls)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ' DebugLabel is refreshed directly, in addition to its enclosing panel, when the list box
        ' triggers.
        ctrl.ControlID = "DebugLabel"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadAjaxPanel1"
        ctrl.LoadingPanelID = "RadAjaxLoadingPanel1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control17(__ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        Dim firstUpdated As Telerik.Web.UI.AjaxUpdatedControl = __BuildControl__control18()
        __ctrl.Add(firstUpdated)
        Dim secondUpdated As Telerik.Web.UI.AjaxUpdatedControl = __BuildControl__control19()
        __ctrl.Add(secondUpdated)
    End Sub

    ''' <summary>
    ''' Setting for SecurityGroupListBox: a selection postback refreshes DebugLabel and
    ''' RadAjaxPanel1, the panel that holds the list box itself.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As Telerik.Web.UI.AjaxSetting
        Dim ctrl As New Telerik.Web.UI.AjaxSetting()
        ctrl.AjaxControlID = "SecurityGroupListBox"
        __BuildControl__control17(ctrl.UpdatedControls)
        Return ctrl
    End Function

    ''' <summary>
    ''' Registers four settings, each pairing a trigger ID with the controls its postbacks update.
    ''' IDs are plain strings matched at run time, so renaming a control also means editing these
    ''' strings.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control4(__ctrl As Telerik.Web.UI.AjaxSettingsCollection)
        Dim searchSetting As Telerik.Web.UI.AjaxSetting = __BuildControl__control5()
        __ctrl.Add(searchSetting)
        Dim enumerateSetting As Telerik.Web.UI.AjaxSetting = __BuildControl__control8()
        __ctrl.Add(enumerateSetting)
        Dim clearSetting As Telerik.Web.UI.AjaxSetting = __BuildControl__control13()
        __ctrl.Add(clearSetting)
        Dim listSetting As Telerik.Web.UI.AjaxSetting = __BuildControl__control16()
        __ctrl.Add(listSetting)
    End Sub

    ''' <summary>
    ''' Ajax manager that owns the settings above. AsyncPostBackTimeout is passed as a raw attribute
    ''' string, not through a typed property like the one on the script manager.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
        Dim ctrl As New Telerik.Web.UI.RadAjaxManager()
        RadAjaxManager1 = ctrl
        ' The skin is applied before ID and the other properties throughout this class, so
        ' explicitly set values override skin values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadAjaxManager1"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
        __BuildControl__control4(ctrl.AjaxSettings)
        Return ctrl
    End Function

    ''' <summary>
    ''' Header icon aligned to the text baseline, inside the first MainPanel resource slice region.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlImage2() As Image
        Dim ctrl As New Image()
        Image2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image2"
        ctrl.ImageUrl = "~/images/black-active-directory-16.png"
        ctrl.ImageAlign = ImageAlign.Baseline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As Telerik.Web.UI.RadTab
        Dim ctrl As New Telerik.Web.UI.RadTab()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.Text = "Security Group Details"
        Return ctrl
    End Function

    ''' <summary>
    ''' The strip gets exactly one tab, matching the single page view in RadMultiPage1.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control20(__ctrl As Telerik.Web.UI.RadTabCollection)
        Dim tab As Telerik.Web.UI.RadTab = __BuildControl__control21()
        __ctrl.Add(tab)
    End Sub

    ''' <summary>
    ''' Tab strip linked by MultiPageID to RadMultiPage1. SelectedIndex 0 on both shows the only tab
    ''' and its page together; the strip is 1042 px, two wider than the 1040 px multipage.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadTabStrip1() As Telerik.Web.UI.RadTabStrip
        Dim ctrl As New Telerik.Web.UI.RadTabStrip()
        RadTabStrip1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadTabStrip1"
        ctrl.Orientation = Telerik.Web.UI.TabStripOrientation.HorizontalTop
        ctrl.Width = New Unit(1042.0, UnitType.Pixel)
        ctrl.SelectedIndex = 0
        ctrl.MultiPageID = "RadMultiPage1"
        ctrl.Skin = "Metro"
        ctrl.CausesValidation = False
        __BuildControl__control20(ctrl.Tabs)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSecurityGroupLabel() As Label
        Dim ctrl As New Label()
        SecurityGroupLabel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SecurityGroupLabel"
        ctrl.Text = "Security Group Name"
        Return ctrl
    End Function

    ''' <summary>
    ''' Group name input. MaxLength 255 renders as a maxlength attribute. The onkeydown handler
    ''' turns Enter (key code 13) into a click on the element with id SearchButton, and returns
    ''' false so the browser does not also submit the form on its own.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlSecurityGroupName() As TextBox
        Dim ctrl As New TextBox()
        SecurityGroupName = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SecurityGroupName"
        ctrl.Width = New Unit(450.0, UnitType.Pixel)
        ctrl.MaxLength = 255
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("onkeydown", "if (event.keyCode == 13) { document.getElementById('SearchButton').click(); return false; }")
        Return ctrl
    End Function

    ''' <summary>
    ''' Search button. OnClientClick returns the result of searchButtonClicked, so a false result
    ''' stops the postback in the browser. CausesValidation False means no validators run on click.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlSearchButton() As ImageButton
        Dim ctrl As New ImageButton()
        SearchButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SearchButton"
        ctrl.ImageUrl = "/images/search.gif"
        ctrl.ImageAlign = ImageAlign.AbsMiddle
        ctrl.OnClientClick = "return searchButtonClicked();"
        ctrl.CausesValidation = False
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: -3px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Domain picker. AutoPostBack sends a postback as soon as the selection changes, without
    ''' validation.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlADDomainComboBox() As Telerik.Web.UI.RadComboBox
        Dim ctrl As New Telerik.Web.UI.RadComboBox()
        ADDomainComboBox = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ADDomainComboBox"
        ctrl.Skin = "Metro"
        ctrl.Width = New Unit(453.0, UnitType.Pixel)
        ctrl.AutoPostBack = True
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    ''' <summary>
    ''' LDAP text input limited to 100 characters by its rendered maxlength.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlADDomainLDAP() As TextBox
        Dim ctrl As New TextBox()
        ADDomainLDAP = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ADDomainLDAP"
        ctrl.Width = New Unit(450.0, UnitType.Pixel)
        ctrl.MaxLength = 100
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlloadingImage1() As Image
        Dim ctrl As New Image()
        loadingImage1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "loadingImage1"
        ctrl.ImageUrl = "~/images/loading.gif"
        Return ctrl
    End Function

    ''' <summary>
    ''' Loading panel referenced by ID in the ajax settings and shown during those updates. IsSticky
    ''' keeps it at its own place in the page rather than over the updated control. It contains
    ''' loadingImage1 as its only child.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadAjaxLoadingPanel1() As Telerik.Web.UI.RadAjaxLoadingPanel
        Dim ctrl As New Telerik.Web.UI.RadAjaxLoadingPanel()
        RadAjaxLoadingPanel1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadAjaxLoadingPanel1"
        ctrl.IsSticky = True
        Dim loadingImage As Image = __BuildControlloadingImage1()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(loadingImage)
        Return ctrl
    End Function

    ''' <summary>
    ''' Single-selection list sorted ascending. AutoPostBack posts on every selection change, which
    ''' the ajax setting routes to DebugLabel and RadAjaxPanel1. doSomething also runs in the
    ''' browser when the selection changes.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlSecurityGroupListBox() As Telerik.Web.UI.RadListBox
        Dim ctrl As New Telerik.Web.UI.RadListBox()
        SecurityGroupListBox = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SecurityGroupListBox"
        ctrl.Height = New Unit(300.0, UnitType.Pixel)
        ctrl.Width = New Unit(400.0, UnitType.Pixel)
        ctrl.Skin = "Metro"
        ctrl.SelectionMode = Telerik.Web.UI.ListBoxSelectionMode.Single
        ctrl.Sort = Telerik.Web.UI.RadListBoxSort.Ascending
        ctrl.AutoPostBack = True
        ctrl.OnClientSelectedIndexChanged = "doSomething"
        Return ctrl
    End Function

    ''' <summary>
    ''' Wraps the list box between whitespace literals, so the list box is refreshed as part of this
    ''' panel.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadAjaxPanel1() As Telerik.Web.UI.RadAjaxPanel
        Dim ctrl As New Telerik.Web.UI.RadAjaxPanel()
        RadAjaxPanel1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadAjaxPanel1"
        Dim listBox As Telerik.Web.UI.RadListBox
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        listBox = __BuildControlSecurityGroupListBox()
        parser.AddParsedSubObject(listBox)
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Output label. Its height of 298 px matches RadAjaxPanel2, and max-height with overflow auto
    ''' makes long output scroll inside the label instead of stretching the panel.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDebugLabel() As Label
        Dim ctrl As New Label()
        DebugLabel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DebugLabel"
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        ctrl.Height = New Unit(298.0, UnitType.Pixel)
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "max-height: 298px; overflow: auto;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Bordered 600 by 298 px panel holding DebugLabel. FromArgb with three arguments gives an
    ''' opaque colour from red 193, green 219, blue 252.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadAjaxPanel2() As Telerik.Web.UI.RadAjaxPanel
        Dim ctrl As New Telerik.Web.UI.RadAjaxPanel()
        RadAjaxPanel2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadAjaxPanel2"
        Dim label As Label
        Dim parser As IParserAccessor
        ctrl.Width = New Unit(600.0, UnitType.Pixel)
        ctrl.Height = New Unit(298.0, UnitType.Pixel)
        ctrl.BorderStyle = BorderStyle.Solid
        ctrl.BorderWidth = New Unit(1.0, UnitType.Pixel)
        ctrl.BorderColor = System.Drawing.Color.FromArgb(193, 219, 252)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        label = __BuildControlDebugLabel()
        parser.AddParsedSubObject(label)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the form table by alternating controls with resource slices at 616 (506), 1122 (263),
    ''' 1385 (508), 1893 (411) and 2304 (266). Each slice starts where the previous one ends, for
    ''' example 616+506 = 1122 and 1122+263 = 1385, so these pairs must stay in step with the
    ''' resource and with each other.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlSecurityGroupDetailsPage() As Telerik.Web.UI.RadPageView
        Dim ctrl As New Telerik.Web.UI.RadPageView()
        SecurityGroupDetailsPage = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SecurityGroupDetailsPage"
        Dim groupLabel As Label
        Dim groupName As TextBox
        Dim searchImageButton As ImageButton
        Dim domainComboBox As Telerik.Web.UI.RadComboBox
        Dim domainLdap As TextBox
        Dim loadingPanel As Telerik.Web.UI.RadAjaxLoadingPanel
        Dim listPanel, debugPanel As Telerik.Web.UI.RadAjaxPanel
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(616, 506, True))
        groupLabel = __BuildControlSecurityGroupLabel()
        parser.AddParsedSubObject(groupLabel)
        ' Inline HTML closes the label cell with a required marker and opens the cell that holds
        ' the name box and search button.
        parser.AddParsedSubObject(New LiteralControl("<span class=""requiredField"">*</span></td>" & vbCrLf & "                                <td style=""height: 25px;"">" & vbCrLf & "                                "))
        groupName = __BuildControlSecurityGroupName()
        parser.AddParsedSubObject(groupName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        searchImageButton = __BuildControlSearchButton()
        parser.AddParsedSubObject(searchImageButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                            <tr>" & vbCrLf & "                                <td>AD Domain <span class=""requiredField"">*</span></td>" & vbCrLf & "                                <td>"))
        domainComboBox = __BuildControlADDomainComboBox()
        parser.AddParsedSubObject(domainComboBox)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1122, 263, True))
        domainLdap = __BuildControlADDomainLDAP()
        parser.AddParsedSubObject(domainLdap)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1385, 508, True))
        loadingPanel = __BuildControlRadAjaxLoadingPanel1()
        parser.AddParsedSubObject(loadingPanel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1893, 411, True))
        listPanel = __BuildControlRadAjaxPanel1()
        parser.AddParsedSubObject(listPanel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2304, 266, True))
        debugPanel = __BuildControlRadAjaxPanel2()
        parser.AddParsedSubObject(debugPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    </td></tr>" & vbCrLf & "                </table>         " & vbCrLf & "            </div>" & vbCrLf & "            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Multipage with one page view, set between HTML comment literals that mark the tab's start
    ''' and end. SelectedIndex 0 selects that page.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadMultiPage1() As Telerik.Web.UI.RadMultiPage
        Dim ctrl As New Telerik.Web.UI.RadMultiPage()
        RadMultiPage1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadMultiPage1"
        ctrl.SelectedIndex = 0
        Dim pageView As Telerik.Web.UI.RadPageView
        Dim parser As IParserAccessor
        ctrl.Width = New Unit(1040.0, UnitType.Pixel)
        ctrl.CssClass = "multiPage"
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            <!-- Beginning of Security Group Tab -->" & vbCrLf & "            "))
        pageView = __BuildControlSecurityGroupDetailsPage()
        parser.AddParsedSubObject(pageView)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <!-- End of Security Group Tab -->" & vbCrLf & vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Status line; its text starts as "Status: " and can be replaced through the StatusLabel
    ''' field.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlStatusLabel() As Label
        Dim ctrl As New Label()
        StatusLabel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "StatusLabel"
        ctrl.Text = "Status: "
        Return ctrl
    End Function

    ''' <summary>
    ''' Clear link; as the ClearButton trigger in the ajax settings, its postback refreshes
    ''' MainPanel.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlClearButton() As LinkButton
        Dim ctrl As New LinkButton()
        ClearButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ClearButton"
        ctrl.CssClass = "stLink2"
        ctrl.Text = "Clear Results"
        Return ctrl
    End Function

    ''' <summary>
    ''' Cancel link styled like the clear link; it appears in no ajax setting.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlReturnButton() As LinkButton
        Dim ctrl As New LinkButton()
        ReturnButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ReturnButton"
        ctrl.CssClass = "stLink2"
        ctrl.Text = "Cancel"
        Return ctrl
    End Function

    ''' <summary>
    ''' MainPanel fills its container and wraps the header, tabs, status line and links. Its slices
    ''' at 2570 (298), 2868 (562) and 3430 (272) continue the chain: 2304+266 = 2570, 2570+298 =
    ''' 2868, 2868+562 = 3430.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
        Dim ctrl As New Telerik.Web.UI.RadAjaxPanel()
        MainPanel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "MainPanel"
        Dim headerImage As Image
        Dim tabStrip As Telerik.Web.UI.RadTabStrip
        Dim multiPage As Telerik.Web.UI.RadMultiPage
        Dim statusText As Label
        Dim clearLink, returnLink As LinkButton
        Dim parser As IParserAccessor
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        ctrl.Height = New Unit(100.0, UnitType.Percentage)
        ctrl.CssClass = "mainPanel"
        parser = ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2570, 298, True))
        headerImage = __BuildControlImage2()
        parser.AddParsedSubObject(headerImage)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2868, 562, True))
        tabStrip = __BuildControlRadTabStrip1()
        parser.AddParsedSubObject(tabStrip)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <!-- no spaces between the tab strip and multipage, in order to remove unnecessary whitespace -->" & vbCrLf & "        "))
        multiPage = __BuildControlRadMultiPage1()
        parser.AddParsedSubObject(multiPage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <table style=""width: 1044px; padding-top: 5px;"">" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td>" & vbCrLf & "                            <div style=""text-align: left"">" & vbCrLf & "                                "))
        statusText = __BuildControlStatusLabel()
        parser.AddParsedSubObject(statusText)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            <div style=""text-align: right"">" & vbCrLf & "                                "))
        clearLink = __BuildControlClearButton()
        parser.AddParsedSubObject(clearLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        returnLink = __BuildControlReturnButton()
        parser.AddParsedSubObject(returnLink)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3430, 272, True))
        Return ctrl
    End Function

    ''' <summary>
    ''' Form contents. The script manager is added first, ahead of the ajax manager and MainPanel
    ''' that depend on it, then the outer page container div.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim ctrl As New HtmlForm()
        form1 = ctrl
        ctrl.ID = "form1"
        Dim scriptManager As Telerik.Web.UI.RadScriptManager
        Dim ajaxManager As Telerik.Web.UI.RadAjaxManager
        Dim panel As Telerik.Web.UI.RadAjaxPanel
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        scriptManager = __BuildControlRadScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ajaxManager = __BuildControlRadAjaxManager1()
        parser.AddParsedSubObject(ajaxManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "        "))
        panel = __BuildControlMainPanel()
        parser.AddParsedSubObject(panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </div>" & vbCrLf))
        Return ctrl
    End Function

    ''' <summary>
    ''' Sets view state encryption to Always and calls InitializeCulture before any child control
    ''' exists, so both are in place while controls are built. It then adds the doctype and html
    ''' literal, the head, the body tag, the form and the closing tags, in that order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(__ctrl As admin_securitygroups_testad_aspx)
        __ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
        InitializeCulture()
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        head = __BuildControlHead1()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
        form = __BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl("            " & vbCrLf & "</body>" & vbCrLf & "</html>"))
    End Sub

    ''' <summary>
    ''' Calls the base first, then sets the resource pointer at offset 0. Every resource slice read
    ''' while building the tree, and while rendering the code block, depends on that pointer, so it
    ''' must come before __BuildControlTree. ValidateInput turns on validation of request
    ''' collections when they are read.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a constant, so every instance of this page type reports the same hash code.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1805292141
    End Function

    ''' <summary>
    ''' Delegates request processing unchanged to the base page.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
