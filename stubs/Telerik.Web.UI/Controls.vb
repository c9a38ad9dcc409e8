' Stand-in for Telerik UI for ASP.NET AJAX (a commercial library no registry serves).
' Only the types and members the outage page uses. Partial updates become full postbacks.

Public Enum EditorNewLineModes
    Br
End Enum

Public Enum EditorToolbarMode
    PageTop
End Enum

Public Enum EditorStripFormattingOptions
    AllExceptNewLines
End Enum

<Flags>
Public Enum EditModes
    Design = 1
    Preview = 2
End Enum

<Flags>
Public Enum EditorFilters
    DefaultFilters = 1
    PdfExportFilter = 2
    PrintFilter = 4
End Enum

' A container whose markup is rendered as written.
Public Class RadCodeBlock
    Inherits Control
End Class

Public Class RadScriptManager
    Inherits ScriptManager
End Class

Public Class RadAjaxPanel
    Inherits Panel
End Class

Public Class AjaxUpdatedControl
    Public Property ControlID As String
    Public Property UpdatePanelRenderMode As UpdatePanelRenderMode
End Class

Public Class AjaxUpdatedControlsCollection
    Inherits List(Of AjaxUpdatedControl)
End Class

Public Class AjaxSetting
    Public Property AjaxControlID As String
    Public ReadOnly Property UpdatedControls As New AjaxUpdatedControlsCollection()
End Class

Public Class AjaxSettingsCollection
    Inherits List(Of AjaxSetting)
End Class

Public Class RadAjaxManager
    Inherits Control
    Implements IAttributeAccessor

    Private ReadOnly Attributes As New Dictionary(Of String, String)

    ''' <summary>
    ''' These settings are only collected and nothing in this stub reads them, unlike Telerik's
    ''' RadAjaxManager, which uses them for partial updates.
    ''' </summary>
    Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection()

    ' Shows the message in a browser alert once the page has loaded.
    Public Sub Alert(message As String)
        Page.ClientScript.RegisterStartupScript(Me.GetType(), message,
            "alert(""" & HttpUtility.JavaScriptStringEncode(message) & """);", True)
    End Sub

    Public Function GetAttribute(key As String) As String Implements IAttributeAccessor.GetAttribute
        Dim value As String = Nothing
        Attributes.TryGetValue(key, value)
        Return value
    End Function

    Public Sub SetAttribute(key As String, value As String) Implements IAttributeAccessor.SetAttribute
        Attributes(key) = value
    End Sub
End Class

Public Class EditorCssFile
    Public Property Value As String
End Class

Public Class EditorCssFileCollection
    Inherits List(Of EditorCssFile)
End Class

' An editable area. Its HTML travels back in a hidden field, URI-encoded so that
' request validation lets it through.
Public Class RadEditor
    Inherits WebControl
    Implements IPostBackDataHandler

    Public Property Content As String = ""
    ''' <summary>
    ''' Skin, tools file, toolbar, paste, edit-mode, filter and CSS settings are only stored and
    ''' never affect rendering, unlike Telerik's RadEditor, which applies them.
    ''' </summary>
    Public Property Skin As String
    Public Property NewLineMode As EditorNewLineModes
    Public Property ToolsFile As String
    Public Property ToolbarMode As EditorToolbarMode
    Public Property OnClientLoad As String
    Public Property StripFormattingOnPaste As EditorStripFormattingOptions
    Public Property EditModes As EditModes
    Public Property ContentFilters As EditorFilters
    Public ReadOnly Property CssFiles As New EditorCssFileCollection()

    Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
        Get
            Return HtmlTextWriterTag.Div
        End Get
    End Property

    Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
        writer.Write("<div id=""" & ClientID & "_content"" contenteditable=""true"" style=""height:100%;overflow:auto;border:1px solid #ccc"">")
        writer.Write(Content)
        writer.Write("</div><input type=""hidden"" name=""" & UniqueID & """ id=""" & ClientID & "_value"" value=""" &
            HttpUtility.HtmlAttributeEncode(Uri.EscapeDataString(Content)) & """ />")
        writer.Write("<script type=""text/javascript"">(function () {" &
            "var area = document.getElementById('" & ClientID & "_content'), field = document.getElementById('" & ClientID & "_value');" &
            "area.addEventListener('input', function () { field.value = encodeURIComponent(area.innerHTML); });" &
            "var editor = { setFocus: function () { area.focus(); } };")
        If Not String.IsNullOrEmpty(OnClientLoad) Then
            ' The handler gets an object with only setFocus and a null second argument, far less
            ' than the client-side editor that Telerik passes.
            writer.Write("window.addEventListener('load', function () { " & OnClientLoad & "(editor, null); });")
        End If
        writer.Write("})();</script>")
    End Sub

    Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        Content = Uri.UnescapeDataString(postCollection(postDataKey))
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub
End Class
