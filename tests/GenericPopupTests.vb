''' <summary>
''' Each job of GenericPopup, done through the example page as a user does it.
''' </summary>
Public Class GenericPopupTests
    Implements IClassFixture(Of ExampleSite)

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, but they all share the one browser
    ''' that the class fixture owns.
    ''' </summary>
    Private ReadOnly driver As ChromeDriver

    Public Sub New(ByVal site As ExampleSite)
        driver = site.Driver
        ' Loading the address again for each test starts it on a fresh GET of the page, with no
        ' popup open and an empty result label.
        driver.Navigate().GoToUrl(ExampleSite.Address)
    End Sub

    <Fact>
    Public Sub InformationPopupShowsItsTextAndOkHidesItWithoutReport()
        ' With no command name or argument this is a plain information popup, so OK only closes it
        ' and nothing is reported.
        ShowPopup("OK", "InfoShield", "Width400", "", "")
        Assert.Equal("Saved", Popup("lblPopupTitle").Text)
        Assert.Equal("All done", Popup("lblPopupBodyTitle").Text)
        Assert.EndsWith("/Images/Info-Shield.png", Popup("imgPopUp").GetAttribute("src"))
        ' GetCssValue returns the computed width, so the chosen width member must come out as that
        ' many pixels.
        Assert.Equal("400px", Popup("pnlAreYouSure").GetCssValue("width"))

        Press("btnResult1")
        Assert.False(Popup("pnlAreYouSure").Displayed)
        Assert.Equal("", driver.FindElement(By.Id("lblResult")).Text)
    End Sub

    <Theory>
    <InlineData("btnResult1")>
    <InlineData("btnCloseWindow")>
    Public Sub OkWithCommandNameReportsOk(ByVal buttonId As String)
        ' With a command name, OK and the close image both report Result=OK with the given name
        ' and argument.
        ShowPopup("OK", "InfoShield", "Width400", "Save", "7")
        Press(buttonId)
        AssertReported("CommandName=Save; CommandArgument=7; Result=OK")
    End Sub

    <Theory>
    <InlineData("OKCancel", "btnResult1", "OK")>
    <InlineData("OKCancel", "btnResult2", "Cancel")>
    <InlineData("YesNo", "btnResult1", "Yes")>
    <InlineData("YesNo", "btnResult2", "No")>
    <InlineData("ConfirmCancel", "btnResult1", "Confirm")>
    <InlineData("ConfirmCancel", "btnResult2", "Cancel")>
    Public Sub EachButtonReportsItsResult(ByVal buttons As String, ByVal buttonId As String, ByVal result As String)
        ShowPopup(buttons, "QuestionShield", "Width400", "Delete", "42")
        ' The button text is the result's own name, for example YesNo shows Yes on btnResult1 and
        ' No on btnResult2.
        Assert.Equal(result, Popup(buttonId).GetAttribute("value"))
        Press(buttonId)
        AssertReported("CommandName=Delete; CommandArgument=42; Result=" & result)
    End Sub

    <Theory>
    <InlineData("QuestionShield", "Question-Shield.png", "Width400", "400px")>
    <InlineData("InfoShield", "Info-Shield.png", "Width450", "450px")>
    <InlineData("WarningShield", "Warning-Shield.png", "Width500", "500px")>
    <InlineData("GoodShield", "Good-Shield.png", "Width550", "550px")>
    <InlineData("ErrorShield", "Error-Shield.png", "Width600", "600px")>
    <InlineData("DatabaseStatus", "db_status.png", "Width400", "400px")>
    Public Sub IconAndWidthShowAsChosen(ByVal icon As String, ByVal image As String, ByVal width As String, ByVal pixels As String)
        ShowPopup("OK", icon, width, "", "")
        Assert.EndsWith("/Images/" & image, Popup("imgPopUp").GetAttribute("src"))
        Assert.Equal(pixels, Popup("pnlAreYouSure").GetCssValue("width"))
    End Sub

    ' Neither OK popup leaves its button behaviour on the next popup: after an information popup Yes
    ' is reported, and after an OK with a command name the close image reports nothing.
    <Theory>
    <InlineData("", "btnResult1", "CommandName=Delete; CommandArgument=42; Result=Yes")>
    <InlineData("Save", "btnCloseWindow", "CommandName=Save; CommandArgument=7; Result=OK")>
    Public Sub AnEarlierOkPopupLeavesNothingBehind(ByVal firstCommandName As String, ByVal buttonId As String, ByVal reported As String)
        ' An empty first command name gives an information popup, and "Save" gives an OK popup
        ' that reports; both are closed with btnResult1.
        ShowPopup("OK", "InfoShield", "Width400", firstCommandName, "7")
        Press("btnResult1")
        ShowPopup("YesNo", "QuestionShield", "Width400", "Delete", "42")
        ' In the close-image case the label still holds the first popup's OK report, because the
        ' second popup does not write to it.
        Press(buttonId)
        AssertReported(reported)
    End Sub

    ' Fills the example page's inputs and presses its button, which calls ShowPopup.
    Private Sub ShowPopup(ByVal buttons As String, ByVal icon As String, ByVal width As String, ByVal commandName As String, ByVal commandArgument As String)
        ' Each option is picked by its value, which is the enum member name that Page_Load bound.
        For Each choice As String() In {New String() {"ddlButton", buttons}, New String() {"ddlIcon", icon}, New String() {"ddlWidth", width}}
            driver.FindElement(By.CssSelector("#" & choice(0) & " option[value='" & choice(1) & "']")).Click()
        Next
        For Each field As String() In {New String() {"txtTitle", "Saved"}, New String() {"txtMessage", "All done"},
                                       New String() {"txtCommandName", commandName}, New String() {"txtCommandArgument", commandArgument}}
            ' Clearing first removes the text left from an earlier popup in the same page, since
            ' field contents survive postbacks; an empty value simply leaves the field empty.
            driver.FindElement(By.Id(field(0))).Clear()
            driver.FindElement(By.Id(field(0))).SendKeys(field(1))
        Next
        driver.FindElement(By.Id("btnShowPopup")).Click()
        WaitForPostBack()
        ' Checking that the panel is visible ensures that every later check works on an open
        ' popup.
        Assert.True(Popup("pnlAreYouSure").Displayed)
    End Sub

    Private Function Popup(ByVal id As String) As IWebElement
        ' The popup's child elements render with the control's ID and an underscore in front of
        ' their own IDs.
        Return driver.FindElement(By.Id("popExample_" & id))
    End Function

    Private Sub Press(ByVal id As String)
        ' Each popup button click starts a postback, so the next check must wait for it to end.
        Popup(id).Click()
        WaitForPostBack()
    End Sub

    Private Sub WaitForPostBack()
        ' Until keeps polling until the PageRequestManager reports no async postback in progress,
        ' and throws once 30 seconds pass.
        Call New WebDriverWait(driver, TimeSpan.FromSeconds(30)).Until(
            Function(d) CBool(driver.ExecuteScript("return !Sys.WebForms.PageRequestManager.getInstance().get_isInAsyncPostBack();")))
    End Sub

    Private Sub AssertReported(ByVal expected As String)
        Assert.Equal(expected, driver.FindElement(By.Id("lblResult")).Text)
        ' A report must also close the popup, so the panel has to be hidden.
        Assert.False(Popup("pnlAreYouSure").Displayed)
    End Sub
End Class
