' Stand-in for Telerik's RadComboBox (no registry serves Telerik's controls): a plain <select> that calls the
' OnClientSelectedIndexChanging function before it posts back, and raises SelectedIndexChanged on the server.
Namespace Telerik.Web.UI

    <ParseChildren(True)>
    Public Class RadComboBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Event SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs)

        ''' <summary>
        ''' Skin is stored but never rendered, unlike Telerik's RadComboBox, which applies the named
        ''' skin.
        ''' </summary>
        Public Property Skin As String
        Public Property AutoPostBack As Boolean
        Public Property OnClientSelectedIndexChanging As String
        Public ReadOnly Property Items As New List(Of RadComboBoxItem)

        Public Property SelectedValue As String
            Get
                Return If(ViewState("SelectedValue"), If(Items.Count = 0, "", Items(0).Value))
            End Get
            Set(value As String)
                ViewState("SelectedValue") = value
            End Set
        End Property

        Public Function LoadPostData(postDataKey As String, postCollection As Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim posted As String = postCollection(postDataKey)
            If posted Is Nothing OrElse posted = SelectedValue Then Return False
            SelectedValue = posted
            Return True
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
            RaiseEvent SelectedIndexChanged(Me, New RadComboBoxSelectedIndexChangedEventArgs)
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            ClientEvents.Register(Page)
            MyBase.OnPreRender(e)
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            Dim script As String = "var a=telerikEventArgs(this.value,this.options[this.selectedIndex].text);"
            ' Here the handler gets the select element as sender, not a RadComboBox client object
            ' with Telerik's client methods.
            If OnClientSelectedIndexChanging <> "" Then script &= OnClientSelectedIndexChanging & "(this,a);"
            script &= "if(a.cancelled){this.value=" & HttpUtility.JavaScriptStringEncode(SelectedValue, True) & "}"
            If AutoPostBack Then script &= "else{" & Page.ClientScript.GetPostBackEventReference(Me, "") & "}"
            writer.Write("<select name=""" & UniqueID & """ id=""" & ClientID & """" & If(Enabled, "", " disabled=""disabled"""))
            writer.WriteAttribute("onchange", script, True)
            writer.Write(">")
            For Each item As RadComboBoxItem In Items
                writer.Write("<option value=""" & HttpUtility.HtmlAttributeEncode(item.Value) & """" & If(item.Value = SelectedValue, " selected=""selected""", "") &
                             ">" & HttpUtility.HtmlEncode(item.Text) & "</option>")
            Next
            writer.Write("</select>")
        End Sub

    End Class

    Public Class RadComboBoxItem
        Public Property Text As String = ""
        ''' <summary>
        ''' ImageUrl and Font are never rendered; a Telerik item shows its image beside the text.
        ''' </summary>
        Public Property ImageUrl As String
        Public ReadOnly Property Font As FontInfo = New Style().Font
        Private ItemValue As String

        Public Property Value As String
            Get
                Return If(ItemValue, Text)
            End Get
            Set(value As String)
                ItemValue = value
            End Set
        End Property
    End Class

    Public Class RadComboBoxSelectedIndexChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace
