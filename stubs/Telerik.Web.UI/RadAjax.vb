' Stand-ins for Telerik's RadCodeBlock, RadScriptManager, RadAjaxManager and RadAjaxPanel,
' built on the ASP.NET AJAX controls of System.Web.Extensions.

''' <summary>Renders its content, code blocks included, in place.</summary>
Public Class RadCodeBlock
    Inherits Control
End Class

''' <summary>Brings ASP.NET AJAX (Sys, $find, the PageRequestManager) to the page.</summary>
Public Class RadScriptManager
    Inherits ScriptManager
End Class

''' <summary>Makes each AjaxSetting's AjaxControlID post back asynchronously.</summary>
<ParseChildren(True)>
Public Class RadAjaxManager
    Inherits Control

    Public Property AsyncPostBackTimeout As Integer

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property AjaxSettings As New List(Of AjaxSetting)

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Dim manager = ScriptManager.GetCurrent(Page)
        If AsyncPostBackTimeout > 0 Then manager.AsyncPostBackTimeout = AsyncPostBackTimeout
        For Each setting In AjaxSettings
            manager.RegisterAsyncPostBackControl(NamingContainer.FindControl(setting.AjaxControlID))
        Next
    End Sub
End Class

<ParseChildren(True)>
Public Class AjaxSetting
    Public Property AjaxControlID As String

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property UpdatedControls As New List(Of AjaxUpdatedControl)
End Class

Public Class AjaxUpdatedControl
    Public Property ControlID As String
    Public Property UpdatePanelRenderMode As UpdatePanelRenderMode
End Class

''' <summary>An UpdatePanel whose content is written straight inside it: postbacks from within it are partial.</summary>
<ParseChildren(False)>
Public Class RadAjaxPanel
    Inherits UpdatePanel

    Public Property Width As Unit
    Public Property Height As Unit
    Public Property CssClass As String

    Protected Overrides Sub AddParsedSubObject(obj As Object)
        ContentTemplateContainer.Controls.Add(CType(obj, Control))
    End Sub

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Class, CssClass)
        writer.AddStyleAttribute(HtmlTextWriterStyle.Width, Width.ToString())
        writer.AddStyleAttribute(HtmlTextWriterStyle.Height, Height.ToString())
        writer.RenderBeginTag(HtmlTextWriterTag.Div)
        MyBase.Render(writer)
        writer.RenderEndTag()
    End Sub
End Class
