Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class GenericPopup
    Inherits System.Web.UI.UserControl

    ''-----------------------------------------------Public Enumerations--------------------------------------------------
    ''Public Enumeration used to define the Buttons used in the PopUp
    ''' <summary>
    ''' ShowPopup lays out only OK, OKCancel, YesNo and ConfirmCancel.
    ''' </summary>
    Public Enum PopUpButton
        OK
        OKCancel
        AbortRetryIgnore
        YesNoCancel
        YesNo
        RetryCancel
        ConfirmCancel
    End Enum
    ''Public Enumeration used to define the Icons to be displayed in the Popup
    Public Enum PopUpIcon
        QuestionShield
        InfoShield
        WarningShield
        GoodShield
        ErrorShield
        DatabaseStatus
    End Enum

    ''' <summary>
    ''' Selects one of a fixed set of dialog widths. ShowPopup converts each value to pixels.
    ''' </summary>
    Public Enum PopUpWidth
        Width400
        Width450
        Width500
        Width550
        Width600
    End Enum

    'declare the event
    Public Event PopUpComplete(ByVal sender As Object, ByVal e As PopUpCompleteEventArgs) 'required event triggered by user closing the popup

    '-----------------------------------------------Public Methods--------------------------------------------------

    '''<remarks>
    ''' A global class used to create the Popup window that Error messages use for output.
    ''' Public method to be exposed is: ShowPopup
    ''' Only one ShowPopup method is allowed per call.
    ''' You must call this class from the parent Class. You cannot call it from the Master Page.
    '''</remarks>

    ''' <summary>
    ''' <para>*****Used to Display a Single Popup window 
    '''    Use the following example code when calling this method from source.
    '''    Parameters are : enum ButtonsToDisplay, enum IconToDisplay, enum PopUpWidth, String Title, String Message, String CommandName, String CommandArgument</para>
    ''' <para>CurrentModule.Component.ShowPopup(PopUpButton.OK, PopUpIcon.InfoShield, PopUpWidth.Width400, "Bad Things Happened", _ 
    ''' "An unexpected error occurred.", String.Empty, String.Empty)</para>
    ''' <para>The Call MUST BE made from the Parent Class. It cannot be called from the Master Page.</para>
    ''' CommandName may be empty.  When given, it is used on ModalPopUpExtender button click to raise the event that the popup is closing.
    ''' </summary>
    ''' <param name="enumButton">enum PopUpButton.OK</param>
    ''' <param name="enumIcon">enum PopUpIcon.InfoShield</param>
    ''' <param name="enumWidth">PopUpWidth</param>
    ''' <param name="title"></param>
    ''' <param name="message"></param>
    ''' <param name="commandName">May be empty - when given, it is used on ModalPopUpExtender button click to raise the event that the popup is closing.</param>
    ''' <param name="commandArgument">Passed back with the event that the popup is closing.</param>

    Public Sub ShowPopup(ByVal enumButton As PopUpButton, ByVal enumIcon As PopUpIcon, ByVal enumWidth As PopUpWidth, ByVal title As String, ByVal message As String, ByVal commandName As String, ByVal commandArgument As String)

        ' The thank-you row is hidden on every show.
        trThankYou.Visible = False

        ' Store Command Name / Argument in Hidden Field
        hdnCommandName.Value = commandName
        hdnCommandArgument.Value = commandArgument


        ' Each PopUpWidth maps to that many pixels, e.g. Width450 gives 450. A value outside the
        ' enum leaves 0.
        Dim intPopUpWidth As Integer
        Select Case enumWidth
            Case PopUpWidth.Width400
                intPopUpWidth = 400
            Case PopUpWidth.Width450
                intPopUpWidth = 450
            Case PopUpWidth.Width500
                intPopUpWidth = 500
            Case PopUpWidth.Width550
                intPopUpWidth = 550
            Case PopUpWidth.Width600
                intPopUpWidth = 600
        End Select
        ' btnResult1 posts back its result, unless the information popup below hides the dialog instead.
        btnResult1.OnClientClick = String.Empty
        ' The close image only hides the dialog, unless an OK popup with a command name below lets it report OK.
        btnCloseWindow.OnClientClick = "$find('mdlPopUpImSure').hide(); return false;"
        ''----------------use selector statement to determine how many buttons needed and what to display on them
        Select Case enumButton
            Case PopUpButton.OK
                lblPopupTitle.Text = title
                lblPopupBodyTitle.Text = message
                imgPopUp.ImageUrl = GetPopUpIcon(enumIcon)
                ' The Integer converts to a Unit in pixels.
                pnlAreYouSure.Width = intPopUpWidth
                trPopUpRow1.Visible = True
                lblPopupBodyTitle.Visible = True
                lblPopupBodyTitle.CssClass = String.Empty
                btnResult1.Visible = True
                btnResult1.ToolTip = "OK"
                btnResult1.Text = "OK"

                ' An empty or Nothing command name both count as no command name.
                If String.IsNullOrEmpty(commandName) Then
                    ' With no command name, OK hides the dialog in the browser, and returning
                    ' false cancels the postback. PopUpComplete is then never raised.
                    btnResult1.OnClientClick = "$find('mdlPopUpImSure').hide(); return false;"
                Else
                    btnResult1.CommandName = "OK"
                    btnResult1.CommandArgument = PopUpCompleteEventArgs.PopUpResult.OK.ToString("D")
                    ' Clearing OnClientClick lets the close image post back, so closing the window
                    ' reports OK just as the OK button does.
                    btnCloseWindow.OnClientClick = String.Empty
                    btnCloseWindow.CommandName = "OK"
                    btnCloseWindow.CommandArgument = PopUpCompleteEventArgs.PopUpResult.OK.ToString("D")
                End If

                btnResult2.Visible = False
                btnResult3.Visible = False
                tdImagePopuUp.Visible = True
                imgPopUp.ToolTip = String.Empty
            Case PopUpButton.OKCancel
                lblPopupTitle.Text = title
                lblPopupBodyTitle.Text = message
                imgPopUp.ImageUrl = GetPopUpIcon(enumIcon)
                pnlAreYouSure.Width = intPopUpWidth
                trPopUpRow1.Visible = True
                lblPopupBodyTitle.Visible = True
                lblPopupBodyTitle.CssClass = String.Empty
                btnResult1.Visible = True
                btnResult1.Text = "OK"
                btnResult1.ToolTip = "Click here to continue"
                ' These command names are only labels. The result reaches the handler through the
                ' numeric CommandArgument.
                btnResult1.CommandName = "OK"
                btnResult1.CommandArgument = PopUpCompleteEventArgs.PopUpResult.OK.ToString("D")
                btnResult2.Visible = True
                btnResult2.Text = "Cancel"
                btnResult2.ToolTip = "Click here to cancel"
                btnResult2.CommandName = "Cancel"
                btnResult2.CommandArgument = PopUpCompleteEventArgs.PopUpResult.Cancel.ToString("D")
                btnResult3.Visible = False
                tdImagePopuUp.Visible = True
                imgPopUp.ToolTip = String.Empty
            Case PopUpButton.YesNo
                lblPopupTitle.Text = title
                lblPopupBodyTitle.Text = message
                imgPopUp.ImageUrl = GetPopUpIcon(enumIcon)
                pnlAreYouSure.Width = intPopUpWidth
                trPopUpRow1.Visible = True
                lblPopupBodyTitle.Visible = True
                lblPopupBodyTitle.CssClass = String.Empty
                btnResult1.Visible = True
                btnResult1.Text = "Yes"
                btnResult1.ToolTip = "Click here to continue"
                btnResult1.CommandName = "Yes"
                btnResult1.CommandArgument = PopUpCompleteEventArgs.PopUpResult.Yes.ToString("D")
                btnResult2.Visible = True
                btnResult2.Text = "No"
                btnResult2.ToolTip = "Click here to cancel"
                btnResult2.CommandName = "No"
                btnResult2.CommandArgument = PopUpCompleteEventArgs.PopUpResult.No.ToString("D")
                btnResult3.Visible = False
                tdImagePopuUp.Visible = True
                imgPopUp.ToolTip = String.Empty
            Case PopUpButton.ConfirmCancel
                lblPopupTitle.Text = title
                lblPopupBodyTitle.Text = message
                imgPopUp.ImageUrl = GetPopUpIcon(enumIcon)
                pnlAreYouSure.Width = intPopUpWidth
                trPopUpRow1.Visible = True
                lblPopupBodyTitle.Visible = True
                lblPopupBodyTitle.CssClass = String.Empty
                btnResult1.Visible = True
                btnResult1.Text = "Confirm"
                btnResult1.ToolTip = "Click here to confirm"
                btnResult1.CommandName = "Confirm"
                btnResult1.CommandArgument = PopUpCompleteEventArgs.PopUpResult.Confirm.ToString("D")
                btnResult2.Visible = True
                btnResult2.Text = "Cancel"
                btnResult2.ToolTip = "Click here to cancel"
                btnResult2.CommandName = "Cancel"
                btnResult2.CommandArgument = PopUpCompleteEventArgs.PopUpResult.Cancel.ToString("D")
                btnResult3.Visible = False
                tdImagePopuUp.Visible = True
                imgPopUp.ToolTip = String.Empty
        End Select
        ' Show marks the extender to open when this response renders. The dialog appears only
        ' after the page or its update panel is sent back to the browser.
        extImSurePopUp.Show()
        tblPopUpTable.Visible = True
    End Sub

    ' Generic RaisePopUpComplete Method
    Protected Sub RaisePopUpComplete(ByVal sender As Object, ByVal e As CommandEventArgs) Handles btnCloseWindow.Command, btnResult1.Command, btnResult2.Command, btnResult3.Command
        ' Handles the close image and all three result buttons. Each must carry a numeric
        ' PopUpResult argument before it can post back here.
        Dim args As New PopUpCompleteEventArgs()

        ' The command name and argument come from the hidden fields filled by ShowPopup on an
        ' earlier request, not from the clicked button's own CommandName.
        args.CommandName = hdnCommandName.Value
        args.CommandArgument = hdnCommandArgument.Value
        ' The button's CommandArgument must be the decimal digits of a PopUpResult, as ShowPopup
        ' writes them with ToString("D"). Int32.Parse throws on an empty or non-numeric argument.
        args.Result = CType(Int32.Parse(CStr(e.CommandArgument)), PopUpCompleteEventArgs.PopUpResult)


        ' The event is raised with this control as sender, not the button that was clicked.
        RaiseEvent PopUpComplete(Me, args)
    End Sub

    ''' <summary>
    ''' Maps an icon to an app-relative image path. Any value outside the enum falls back to the
    ''' info icon.
    ''' </summary>
    Private Function GetPopUpIcon(ByVal enumIcon As PopUpIcon) As String
        Dim strRet As String
        Select Case enumIcon
            Case PopUpIcon.QuestionShield
                strRet = "~/Images/Question-Shield.png"
            Case PopUpIcon.InfoShield
                strRet = "~/Images/Info-Shield.png"
            Case PopUpIcon.WarningShield
                strRet = "~/Images/Warning-Shield.png"
            Case PopUpIcon.GoodShield
                strRet = "~/Images/Good-Shield.png"
            Case PopUpIcon.ErrorShield
                strRet = "~/Images/Error-Shield.png"
            Case PopUpIcon.DatabaseStatus
                strRet = "~/Images/db_status.png"
            Case Else
                strRet = "~/Images/Info-Shield.png"
        End Select
        GetPopUpIcon = strRet
    End Function

End Class
