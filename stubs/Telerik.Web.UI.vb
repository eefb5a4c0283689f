' Stand-in for Telerik.Web.UI, Telerik's control library, which no registry here serves: the types
' and members that the page calls, written from those calls. Partial-page (AJAX) updates become
' ordinary full postbacks, so the AJAX settings are kept as data and change nothing.
Namespace Telerik.Web.UI

    Public Enum TabStripOrientation
        HorizontalTop
    End Enum

    Public Enum ListBoxSelectionMode
        [Single]
    End Enum

    Public Enum RadListBoxSort
        None
        Ascending
    End Enum

    ''' <summary>Renders what it holds, through the render delegate that the page sets.</summary>
    Public Class RadCodeBlock
        Inherits Control
    End Class

    ''' <summary>Renders the client function $find(id): the client object of the element with that
    ''' id, whose get_items().clear() empties the list in the browser.</summary>
    Public Class RadScriptManager
        Inherits Control

        Public Property AsyncPostBackTimeout As Integer

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            ' Only this much of $find is rendered: in Telerik, the ASP.NET AJAX scripts that
            ' RadScriptManager loads define $find, and it returns the client component registered
            ' under that id with its full client API, not just get_items().clear().
            writer.Write("<script type=""text/javascript"">function $find(id) { var e = document.getElementById(id); return e && { get_items: function () { return { clear: function () { e.innerHTML = """"; } }; } }; }</script>")
        End Sub
    End Class

    ''' <summary>Keeps its attributes and AJAX settings as data and renders nothing.</summary>
    Public Class RadAjaxManager
        Inherits Control
        Implements IAttributeAccessor

        Private ReadOnly attributes As New AttributeCollection(New StateBag())

        Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection()

        Private Function GetAttribute(key As String) As String Implements IAttributeAccessor.GetAttribute
            Return attributes(key)
        End Function

        Private Sub SetAttribute(key As String, value As String) Implements IAttributeAccessor.SetAttribute
            attributes(key) = value
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
        End Sub
    End Class

    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New AjaxUpdatedControlsCollection()
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
        Public Property LoadingPanelID As String
        Public Property UpdatePanelRenderMode As UpdatePanelRenderMode
    End Class

    Public Class AjaxSettingsCollection
        Inherits List(Of AjaxSetting)
    End Class

    Public Class AjaxUpdatedControlsCollection
        Inherits List(Of AjaxUpdatedControl)
    End Class

    ''' <summary>A div with its parsed children.</summary>
    Public Class RadAjaxPanel
        Inherits Panel
    End Class

    ''' <summary>A div with its parsed children; RadMultiPage shows the selected one.</summary>
    Public Class RadPageView
        Inherits Panel
    End Class

    ''' <summary>Shown only while an AJAX request runs, and there are none: rendered hidden.</summary>
    Public Class RadAjaxLoadingPanel
        Inherits Panel

        ''' <summary>
        ''' IsSticky is only kept. In Telerik, a sticky loading panel shows where it is placed in
        ''' the page rather than over the updated control.
        ''' </summary>
        Public Property IsSticky As Boolean

        Public Sub New()
            Style(HtmlTextWriterStyle.Display) = "none"
        End Sub
    End Class

    Public Class RadTab
        Inherits Control

        Public Property Text As String
    End Class

    Public Class RadTabCollection
        Inherits List(Of RadTab)
    End Class

    ''' <summary>Renders its tabs, the selected one marked.</summary>
    Public Class RadTabStrip
        Inherits WebControl

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Public Property Orientation As TabStripOrientation
        Public Property SelectedIndex As Integer
        ''' <summary>
        ''' MultiPageID is only kept. A rendered tab has no click handler here. In Telerik, clicking
        ''' a tab of a strip linked to a RadMultiPage switches that multipage to the tab's page
        ''' view.
        ''' </summary>
        Public Property MultiPageID As String
        ''' <summary>
        ''' Skin is only kept, here and in the list controls. Telerik applies the named skin's
        ''' styles to the control.
        ''' </summary>
        Public Property Skin As String
        Public Property CausesValidation As Boolean
        Public ReadOnly Property Tabs As New RadTabCollection()

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For index As Integer = 0 To Tabs.Count - 1
                writer.Write("<span class=""rtsTab{0}"">{1}</span>", If(index = SelectedIndex, " rtsSelected", ""), HttpUtility.HtmlEncode(Tabs(index).Text))
            Next
        End Sub
    End Class

    ''' <summary>Renders its literals and the selected page view only.</summary>
    Public Class RadMultiPage
        Inherits WebControl

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Public Property SelectedIndex As Integer

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim pageViewIndex As Integer = -1
            For Each child As Control In Controls
                If TypeOf child Is RadPageView Then pageViewIndex += 1
                If Not TypeOf child Is RadPageView OrElse pageViewIndex = SelectedIndex Then child.RenderControl(writer)
            Next
        End Sub
    End Class

    ''' <summary>Base of RadComboBox and RadListBox: their items and their selection survive
    ''' postbacks in view state.</summary>
    Public MustInherit Class ListStandIn(Of TItem, TCollection As {List(Of TItem), New})
        Inherits WebControl

        Private selectedItem As TItem

        Protected Sub New(tag As HtmlTextWriterTag)
            MyBase.New(tag)
        End Sub

        ''' <summary>
        ''' Skin is only kept; the rendered elements carry just the classes that ReturnCSSStyling
        ''' defines.
        ''' </summary>
        Public Property Skin As String
        Public Property AutoPostBack As Boolean
        Public ReadOnly Property Items As New TCollection()

        ''' <summary>The selected item's index, -1 for none; an item taken out of Items is no longer
        ''' selected.</summary>
        Protected Property Selected As Integer
            Get
                Return Items.IndexOf(selectedItem)
            End Get
            Set(value As Integer)
                selectedItem = If(value < 0, Nothing, Items(value))
            End Set
        End Property

        Protected MustOverride Function ItemToState(item As TItem) As String()

        Protected MustOverride Function ItemFromState(state As String()) As TItem

        Protected Overrides Function SaveViewState() As Object
            Return New Triplet(MyBase.SaveViewState(), Selected, Items.ConvertAll(AddressOf ItemToState).ToArray())
        End Function

        Protected Overrides Sub LoadViewState(savedState As Object)
            Dim state As Triplet = DirectCast(savedState, Triplet)
            MyBase.LoadViewState(state.First)
            Items.Clear()
            Items.AddRange(Array.ConvertAll(DirectCast(state.Third, String()()), AddressOf ItemFromState))
            Selected = CInt(state.Second)
        End Sub
    End Class

    Public Class RadComboBoxItem
        Public Property Text As String
        Public Property Value As String
        Public ReadOnly Property Attributes As New AttributeCollection(New StateBag())
    End Class

    Public Class RadComboBoxItemCollection
        Inherits List(Of RadComboBoxItem)

        ''' <summary>The first item with that value, Nothing when none has it.</summary>
        Public Function FindItemByValue(value As String) As RadComboBoxItem
            Return Find(Function(item) item.Value = value)
        End Function
    End Class

    Public Class RadComboBoxSelectedIndexChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A select of the items' values, which posts back on a change when AutoPostBack is
    ''' set; SelectedIndexChanged is raised on the postback that changed the choice.</summary>
    Public Class RadComboBox
        Inherits ListStandIn(Of RadComboBoxItem, RadComboBoxItemCollection)
        Implements IPostBackDataHandler

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Select)
        End Sub

        Public Property CausesValidation As Boolean

        Public Event SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs)

        Public Property SelectedIndex As Integer
            Get
                Return Selected
            End Get
            Set(value As Integer)
                Selected = value
            End Set
        End Property

        Public ReadOnly Property SelectedItem As RadComboBoxItem
            Get
                Return If(Selected < 0, Nothing, Items(Selected))
            End Get
        End Property

        Protected Overrides Function ItemToState(item As RadComboBoxItem) As String()
            Dim state As New List(Of String) From {item.Text, item.Value}
            For Each key As String In item.Attributes.Keys
                state.Add(key)
                state.Add(item.Attributes(key))
            Next
            Return state.ToArray()
        End Function

        Protected Overrides Function ItemFromState(state As String()) As RadComboBoxItem
            Dim item As New RadComboBoxItem() With {.Text = state(0), .Value = state(1)}
            For index As Integer = 2 To state.Length - 1 Step 2
                item.Attributes.Add(state(index), state(index + 1))
            Next
            Return item
        End Function

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            MyBase.AddAttributesToRender(writer)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            If AutoPostBack Then writer.AddAttribute(HtmlTextWriterAttribute.Onchange, Page.ClientScript.GetPostBackEventReference(Me, ""))
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For index As Integer = 0 To Items.Count - 1
                writer.Write("<option value=""{0}""{1}>{2}</option>", HttpUtility.HtmlAttributeEncode(Items(index).Value), If(index = Selected, " selected=""selected""", ""), HttpUtility.HtmlEncode(Items(index).Text))
            Next
        End Sub

        Private Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim index As Integer = Items.FindIndex(Function(item) item.Value = postCollection(postDataKey))
            If index = Selected Then Return False
            Selected = index
            Return True
        End Function

        Private Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
            RaiseEvent SelectedIndexChanged(Me, New RadComboBoxSelectedIndexChangedEventArgs())
        End Sub
    End Class

    Public Class RadListBoxItem
        Public Sub New(text As String, value As String)
            Me.Text = text
            Me.Value = value
        End Sub

        Public ReadOnly Property Text As String
        Public ReadOnly Property Value As String
        Public Property ImageUrl As String
    End Class

    Public Class RadListBoxItemCollection
        Inherits List(Of RadListBoxItem)
    End Class

    ''' <summary>A box of items, each shown with its image. Picking one runs the client handler, then
    ''' posts back with the item's index; SelectedIndexChanged is raised on the postback that changed
    ''' the selection. With Sort Ascending the items are kept in ascending text order.</summary>
    Public Class RadListBox
        Inherits ListStandIn(Of RadListBoxItem, RadListBoxItemCollection)
        Implements IPostBackEventHandler

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
            Style(HtmlTextWriterStyle.Overflow) = "auto"
        End Sub

        ''' <summary>
        ''' SelectionMode is only kept. The stub never holds more than one selected item, whereas
        ''' Telerik's RadListBox also has a Multiple mode for several.
        ''' </summary>
        Public Property SelectionMode As ListBoxSelectionMode
        Public Property Sort As RadListBoxSort
        Public Property OnClientSelectedIndexChanged As String

        Public Event SelectedIndexChanged As EventHandler

        Public ReadOnly Property SelectedItems As List(Of RadListBoxItem)
            Get
                Return If(Selected < 0, New List(Of RadListBoxItem)(), Items.GetRange(Selected, 1))
            End Get
        End Property

        Public ReadOnly Property SelectedValue As String
            Get
                Return If(Selected < 0, "", Items(Selected).Value)
            End Get
        End Property

        Public Sub ClearSelection()
            Selected = -1
        End Sub

        Protected Overrides Function ItemToState(item As RadListBoxItem) As String()
            Return {item.Text, item.Value, item.ImageUrl}
        End Function

        Protected Overrides Function ItemFromState(state As String()) As RadListBoxItem
            Return New RadListBoxItem(state(0), state(1)) With {.ImageUrl = state(2)}
        End Function

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            If Sort = RadListBoxSort.Ascending Then Items.Sort(Function(x, y) String.Compare(x.Text, y.Text))
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim clientHandler As String = If(String.IsNullOrEmpty(OnClientSelectedIndexChanged), "", OnClientSelectedIndexChanged & "();")
            For index As Integer = 0 To Items.Count - 1
                Dim onClick As String = clientHandler & If(AutoPostBack, Page.ClientScript.GetPostBackEventReference(Me, index.ToString()), "")
                writer.Write("<div class=""rlbItem{0}"" onclick=""{1}""><img src=""{2}"" alt="""" /> {3}</div>", If(index = Selected, " rlbSelected", ""), HttpUtility.HtmlAttributeEncode(onClick), ResolveClientUrl(Items(index).ImageUrl), HttpUtility.HtmlEncode(Items(index).Text))
            Next
        End Sub

        Private Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            If CInt(eventArgument) = Selected Then Return
            Selected = CInt(eventArgument)
            RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
