' Stand-in for Telerik's RadScriptManager, RadCodeBlock and RadAjaxManager: only what the page uses.

''' <summary>The ScriptManager of the page, with AsyncPostBackTimeout as it stands.</summary>
Public Class RadScriptManager
    Inherits ScriptManager
End Class

''' <summary>Renders its content as written.</summary>
Public Class RadCodeBlock
    Inherits Control
End Class

''' <summary>
''' Takes its settings from the markup and renders nothing: the buttons post the whole page back.
''' </summary>
<ParseChildren(True)>
Public Class RadAjaxManager
    Inherits Control

    Public Property AsyncPostBackTimeout As Integer

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property AjaxSettings As New List(Of AjaxSetting)

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property ClientEvents As New AjaxClientEvents

    Protected Overrides Sub Render(writer As HtmlTextWriter)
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
End Class

Public Class AjaxClientEvents
End Class
