' Stand-in for Telerik's RadComboBox and RadComboBoxItem: a native drop-down list whose chosen
' value posts back, with the client component of RadComboBox.js.

<Assembly: WebResource("RadComboBox.js", "text/javascript")>

<ParseChildren(True)>
Public Class RadComboBox
    Inherits ScriptControl
    Implements IPostBackDataHandler

    Public Property AutoPostBack As Boolean
    Public Property EmptyMessage As String
    ' The native list has its own look and type-ahead: these Telerik settings change nothing here.
    Public Property Skin As String
    Public Property DropDownWidth As Unit
    Public Property MaxHeight As Unit
    Public Property CausesValidation As Boolean
    Public Property Filter As String
    Public Property AllowCustomText As Boolean
    Public Property MarkFirstMatch As Boolean

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Items As New List(Of RadComboBoxItem)

    ''' <summary>
    ''' This property is read-only here, unlike Telerik's RadComboBox, where SelectedValue can also
    ''' be set.
    ''' </summary>
    Public ReadOnly Property SelectedValue As String
        Get
            Dim item = Items.Find(Function(i) i.Selected)
            Return If(item Is Nothing, "", item.Value)
        End Get
    End Property

    Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
        Get
            Return HtmlTextWriterTag.Select
        End Get
    End Property

    Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
        If AutoPostBack Then writer.AddAttribute(HtmlTextWriterAttribute.Onchange, Page.ClientScript.GetPostBackEventReference(Me, ""))
        MyBase.AddAttributesToRender(writer)
    End Sub

    Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
        For Each item In Items
            writer.AddAttribute(HtmlTextWriterAttribute.Value, item.Value)
            If item.Selected Then writer.AddAttribute(HtmlTextWriterAttribute.Selected, "selected")
            For Each attribute In item.Attributes
                writer.AddAttribute(attribute.Key, attribute.Value)
            Next
            writer.RenderBeginTag(HtmlTextWriterTag.Option)
            writer.WriteEncodedText(item.Text)
            writer.RenderEndTag()
        Next
    End Sub

    Protected Overrides Function GetScriptDescriptors() As IEnumerable(Of ScriptDescriptor)
        Dim descriptor As New ScriptControlDescriptor("Telerik.Web.UI.RadComboBox", ClientID)
        descriptor.AddProperty("emptyMessage", EmptyMessage)
        Return {descriptor}
    End Function

    Protected Overrides Function GetScriptReferences() As IEnumerable(Of ScriptReference)
        Return {New ScriptReference("RadComboBox.js", GetType(RadComboBox).Assembly.FullName)}
    End Function

    ''' <summary>
    ''' Reselects the items from the posted value on every postback and always returns False, so no
    ''' change event follows. Telerik's RadComboBox raises SelectedIndexChanged when the selection
    ''' changes.
    ''' </summary>
    Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        For Each item In Items
            item.Selected = item.Value = postCollection(postDataKey)
        Next
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub
End Class

''' <summary>An item of the list; attributes other than its own (Platform, say) are kept and rendered on its option.</summary>
Public Class RadComboBoxItem
    Implements IAttributeAccessor

    Public Property Text As String
    Public Property Value As String
    Public Property Selected As Boolean
    Public ReadOnly Property Attributes As New Dictionary(Of String, String)

    Public Function GetAttribute(key As String) As String Implements IAttributeAccessor.GetAttribute
        Return Attributes(key)
    End Function

    Public Sub SetAttribute(key As String, value As String) Implements IAttributeAccessor.SetAttribute
        Attributes(key) = value
    End Sub
End Class
