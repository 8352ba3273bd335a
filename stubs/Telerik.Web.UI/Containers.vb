' Stand-in for Telerik's script, AJAX and dock controls (no registry serves Telerik's controls): plain
' containers that render their children; full postbacks take the place of AJAX.
Namespace Telerik.Web.UI

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    <ParseChildren(True)>
    Public Class RadAjaxManager
        Inherits Control

        Public Property AsyncPostBackTimeout As String
        ''' <summary>
        ''' AjaxSettings are never read, so every postback reloads the whole page, while
        ''' RadAjaxManager updates only the listed controls.
        ''' </summary>
        Public ReadOnly Property AjaxSettings As New List(Of AjaxSetting)

        ' Shows a browser alert once the response has loaded.
        Public Sub Alert(text As String)
            ScriptManager.RegisterStartupScript(Page, GetType(RadAjaxManager), "alert", "alert(" & HttpUtility.JavaScriptStringEncode(text, True) & ");", True)
        End Sub
    End Class

    <ParseChildren(True)>
    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New List(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
    End Class

    Public Class RadAjaxPanel
        Inherits Panel
    End Class

    Public Class RadCodeBlock
        Inherits Control
    End Class

    Public Class RadDockLayout
        Inherits Control
        Public Property Skin As String
        Public Property RenderingMode As String
    End Class

    Public Class RadDockZone
        Inherits Panel
        Public Property Orientation As String
        Public Property EnableAnimation As String
    End Class

    <ParseChildren(True), PersistChildren(False)>
    Public Class RadDock
        Inherits Panel
        Public Property DockMode As String
        ''' <summary>
        ''' Title is never rendered, unlike RadDock, which shows it in a title bar.
        ''' </summary>
        Public Property Title As String
        Public Property DockHandle As String
        Public Property DefaultCommands As String
        Public Property AllowedZones As String

        <TemplateInstance(TemplateInstance.Single), PersistenceMode(PersistenceMode.InnerProperty)>
        Public Property ContentTemplate As ITemplate

        Protected Overrides Sub OnInit(e As EventArgs)
            ContentTemplate?.InstantiateIn(Me)
            MyBase.OnInit(e)
        End Sub
    End Class

End Namespace

Namespace Telerik.Web

    Public Class SkinRegistrar
        Public Shared Function GetWebResourceUrl(page As Page, type As Type, name As String) As String
            Return page.ClientScript.GetWebResourceUrl(type, name)
        End Function
    End Class

End Namespace
