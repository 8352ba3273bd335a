' Stand-in for Telerik's RadMenu (no registry serves Telerik's controls): the root item as an image that opens
' its sub-items as links; a click calls the OnClientItemClicking function, then posts back unless cancelled.
Namespace Telerik.Web.UI

    <ParseChildren(True)>
    Public Class RadMenu
        Inherits WebControl
        Implements IPostBackEventHandler

        Public Event ItemClick(sender As Object, e As RadMenuEventArgs)

        Public Property Skin As String
        Public Property OnClientItemClicking As String
        ''' <summary>
        ''' ClickToOpen and the animations are ignored; root items always open on click with no
        ''' animation, while RadMenu opens on hover by default.
        ''' </summary>
        Public Property ClickToOpen As String
        Public ReadOnly Property ExpandAnimation As New AnimationSettings
        Public ReadOnly Property CollapseAnimation As New AnimationSettings
        Public ReadOnly Property Items As New List(Of RadMenuItem)

        ' The argument is the clicked item's index path, e.g. "0:1" for the second sub-item of the first root item.
        Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            Dim path As String() = eventArgument.Split(":"c)
            RaiseEvent ItemClick(Me, New RadMenuEventArgs(Items(path(0)).Items(path(1))))
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            ClientEvents.Register(Page)
            MyBase.OnPreRender(e)
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            writer.Write("<div id=""" & ClientID & """ style=""" & Style.Value & """>")
            For rootIndex As Integer = 0 To Items.Count - 1
                Dim root As RadMenuItem = Items(rootIndex)
                writer.Write("<img src=""" & ResolveClientUrl(root.ImageUrl) & """ alt=""" & HttpUtility.HtmlAttributeEncode(root.Value & root.Text) &
                             """ onclick=""var s=this.nextSibling.style;s.display=s.display=='none'?'block':'none';"" /><div style=""display:none"">")
                For index As Integer = 0 To root.Items.Count - 1
                    Dim item As RadMenuItem = root.Items(index)
                    Dim script As String = "var a=telerikEventArgs(" & HttpUtility.JavaScriptStringEncode(item.Value, True) & "," & HttpUtility.JavaScriptStringEncode(item.Text, True) & ");"
                    If OnClientItemClicking <> "" Then script &= OnClientItemClicking & "(telerikMenu(this.parentNode),a);"
                    script &= "if(!a.cancelled){" & Page.ClientScript.GetPostBackEventReference(Me, rootIndex & ":" & index, True) & "}return false;"
                    writer.Write("<a href=""#"" class=""" & item.FocusedCssClass & """")
                    writer.WriteAttribute("onclick", script, True)
                    writer.Write(">" & HttpUtility.HtmlEncode(item.Text) & "</a><br />")
                Next
                writer.Write("</div>")
            Next
            writer.Write("</div>")
        End Sub

    End Class

    <ParseChildren(True)>
    Public Class RadMenuItem
        Public Property Text As String = ""
        Public Property Value As String = ""
        Public Property ImageUrl As String
        Public Property HoveredImageUrl As String
        Public Property ExpandedImageUrl As String
        ''' <summary>
        ''' PostBack is ignored: every sub-item posts back unless the client handler cancels, while
        ''' a Telerik item with PostBack false does not post back.
        ''' </summary>
        Public Property PostBack As String
        Public Property Style As String
        Public Property FocusedCssClass As String
        Public ReadOnly Property GroupSettings As New RadMenuGroupSettings
        Public ReadOnly Property Items As New List(Of RadMenuItem)
    End Class

    Public Class RadMenuGroupSettings
        Public Property OffsetX As String
        Public Property OffsetY As String
    End Class

    Public Class RadMenuEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As RadMenuItem

        Public Sub New(item As RadMenuItem)
            Me.Item = item
        End Sub
    End Class

    ' The client-side objects handed to the OnClient... functions of the markup.
    Friend Module ClientEvents
        Public Sub Register(page As Page)
            ' findItemByValue ignores its argument, and close hides the whole clicked group, while
            ' RadMenu looks the item up by its value.
            page.ClientScript.RegisterClientScriptBlock(GetType(ClientEvents), "events",
                "function telerikEventArgs(v,t){return {cancelled:false,set_cancel:function(c){this.cancelled=c}," &
                "get_item:function(){return {get_value:function(){return v},get_text:function(){return t}}}}}" &
                "function telerikMenu(group){return {findItemByValue:function(){return {close:function(){group.style.display='none'}}}}}", True)
        End Sub
    End Module

End Namespace
