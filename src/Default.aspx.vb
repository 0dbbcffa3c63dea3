''' <summary>
''' Example page: opens the GenericPopup with the chosen parameters and shows what PopUpComplete reports.
''' </summary>
Partial Public Class _Default
    Inherits System.Web.UI.Page

    Protected WithEvents ddlButton As DropDownList
    Protected WithEvents ddlIcon As DropDownList
    Protected WithEvents ddlWidth As DropDownList
    Protected WithEvents txtTitle As TextBox
    Protected WithEvents txtMessage As TextBox
    Protected WithEvents txtCommandName As TextBox
    Protected WithEvents txtCommandArgument As TextBox
    Protected WithEvents btnShowPopup As Button
    Protected WithEvents lblResult As Label
    Protected WithEvents popExample As GenericPopup

    ''' <summary>
    ''' The lists are filled only on the first request, because binding them again on a postback
    ''' would replace their items and lose the selection that btnShowPopup_Click reads.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Each list gets the enum member names as both its text and its value, so that
            ' Enum.Parse can turn a selected value straight back into its enum member.
            ddlButton.DataSource = [Enum].GetNames(GetType(GenericPopup.PopUpButton))
            ddlIcon.DataSource = [Enum].GetNames(GetType(GenericPopup.PopUpIcon))
            ddlWidth.DataSource = [Enum].GetNames(GetType(GenericPopup.PopUpWidth))
            ' Page.DataBind binds every child control, and so binds these three lists at once.
            DataBind()
        End If
    End Sub

    Protected Sub btnShowPopup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShowPopup.Click
        ' Each selected name is parsed back to its member, for example "Width450" gives
        ' PopUpWidth.Width450, and the text boxes are passed as typed.
        popExample.ShowPopup([Enum].Parse(GetType(GenericPopup.PopUpButton), ddlButton.SelectedValue),
                             [Enum].Parse(GetType(GenericPopup.PopUpIcon), ddlIcon.SelectedValue),
                             [Enum].Parse(GetType(GenericPopup.PopUpWidth), ddlWidth.SelectedValue),
                             txtTitle.Text, txtMessage.Text, txtCommandName.Text, txtCommandArgument.Text)
    End Sub

    Protected Sub popExample_PopUpComplete(ByVal sender As Object, ByVal e As PopUpCompleteEventArgs) Handles popExample.PopUpComplete
        ' This runs only when the popup raises PopUpComplete; the tests expect the label to stay
        ' empty after OK on a popup with no command name.
        lblResult.Text = String.Format("CommandName={0}; CommandArgument={1}; Result={2}", e.CommandName, e.CommandArgument, e.Result)
    End Sub
End Class
