' Stand-in for Telerik's RadEditor: a plain textarea whose posted text becomes Content.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

Public Class RadEditor
    Inherits WebControl
    Implements IPostBackDataHandler

    Private _content As String = ""

    Public Property Skin As String
    Public Property AutoResizeHeight As Boolean
    Public Property NewLineMode As EditorNewLineModes
    Public Property ToolbarMode As EditorToolbarMode
    Public Property ToolsFile As String
    Public Property StripFormattingOptions As EditorStripFormattingOptions
    Public Property EditModes As EditModes
    Public Property ContentFilters As EditorFilters
    Public ReadOnly Property CssFiles As New EditorCssFileCollection

    Public Property Content As String
        Get
            Return _content
        End Get
        Set(value As String)
            _content = If(value, "")
        End Set
    End Property

    Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        Content = postCollection(postDataKey)
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
        writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
        writer.AddStyleAttribute(HtmlTextWriterStyle.Width, Width.ToString())
        writer.AddStyleAttribute(HtmlTextWriterStyle.Height, Height.ToString())
        writer.RenderBeginTag(HtmlTextWriterTag.Textarea)
        writer.WriteEncodedText(Content)
        writer.RenderEndTag()
    End Sub
End Class

Public Class EditorCssFile
    Public Property Value As String
End Class

Public Class EditorCssFileCollection
    Inherits Collection(Of EditorCssFile)
End Class

Public Enum EditorNewLineModes
    Br
End Enum

Public Enum EditorToolbarMode
    ShowOnFocus
End Enum

Public Enum EditorStripFormattingOptions
    AllExceptNewLines
End Enum

<Flags>
Public Enum EditModes
    Design = 1
    Preview = 4
End Enum

<Flags>
Public Enum EditorFilters
    None = 0
End Enum
