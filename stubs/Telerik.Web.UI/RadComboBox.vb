' Stand-in for Telerik's RadComboBox: a text input tied to a <datalist> of the bound items.
' The posted text becomes Text; the item whose text equals it becomes the selection.
Imports System.Collections.Specialized

<ValidationProperty("Text")>
Public Class RadComboBox
    Inherits ListControl
    Implements IPostBackDataHandler

    Private _text As String = ""

    Public Property AllowCustomText As Boolean
    Public Property Filter As RadComboBoxFilter
    Public Property MarkFirstMatch As Boolean
    Public Property Skin As String
    Public Property EmptyMessage As String
    Public Property OnClientDropDownOpening As String

    Public Overrides Property Text As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = If(value, "")
        End Set
    End Property

    Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        Text = postCollection(postDataKey)
        ClearSelection()
        Dim item As ListItem = Items.FindByText(Text)
        If item IsNot Nothing Then item.Selected = True
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Type, "text")
        writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
        writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
        writer.AddAttribute(HtmlTextWriterAttribute.Value, Text)
        writer.AddAttribute("placeholder", EmptyMessage)
        writer.AddAttribute("list", ClientID & "_list")
        writer.AddStyleAttribute(HtmlTextWriterStyle.Width, Width.ToString())
        writer.RenderBeginTag(HtmlTextWriterTag.Input)
        writer.RenderEndTag()
        writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID & "_list")
        writer.RenderBeginTag("datalist")
        For Each item As ListItem In Items
            writer.AddAttribute(HtmlTextWriterAttribute.Value, item.Text)
            writer.RenderBeginTag(HtmlTextWriterTag.Option)
            writer.RenderEndTag()
        Next
        writer.RenderEndTag()
    End Sub
End Class

Public Enum RadComboBoxFilter
    Contains
End Enum
