' Stand-in for the ModalPopupExtender of AjaxControlToolkit, which no registry here serves. It keeps
' only what GenericPopup uses: the client behaviour under BehaviorID, with show() and hide(), opens the
' popup control when the response after Show() renders, on a full or an async postback alike.
<Assembly: WebResource("AjaxControlToolkit.ModalPopupBehavior.js", "text/javascript")>

<TargetControlType(GetType(Control))>
Public Class ModalPopupExtender
    Inherits ExtenderControl

    Public Property PopupControlID As String
    Public Property BehaviorID As String

    ' Set by Show for this request only, so the popup stays hidden on the requests after it.
    Private blnShown As Boolean

    ''' <summary>
    ''' Opens the popup when this response renders.
    ''' </summary>
    Public Sub Show()
        blnShown = True
    End Sub

    Protected Overrides Function GetScriptDescriptors(ByVal targetControl As Control) As IEnumerable(Of ScriptDescriptor)
        Dim descriptor As New ScriptBehaviorDescriptor("AjaxControlToolkit.ModalPopupBehavior", targetControl.ClientID)
        descriptor.ID = BehaviorID
        descriptor.AddElementProperty("popupElement", NamingContainer.FindControl(PopupControlID).ClientID)
        descriptor.AddProperty("shown", blnShown)
        Return New ScriptDescriptor() {descriptor}
    End Function

    Protected Overrides Function GetScriptReferences() As IEnumerable(Of ScriptReference)
        Return New ScriptReference() {New ScriptReference("AjaxControlToolkit.ModalPopupBehavior.js", GetType(ModalPopupExtender).Assembly.FullName)}
    End Function
End Class
