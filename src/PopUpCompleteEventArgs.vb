''' <summary>
''' Tells the PopUpComplete handler which button closed a GenericPopup, with the command name and
''' argument that ShowPopup was given.
''' </summary>
Public Class PopUpCompleteEventArgs
    Inherits EventArgs

    ''Public Enumeration of the buttons that report a result; ShowPopup stores each as its number
    Public Enum PopUpResult
        OK
        Cancel
        Yes
        No
        Confirm
    End Enum

    Public Property CommandName As String
    Public Property CommandArgument As String
    Public Property Result As PopUpResult
End Class
