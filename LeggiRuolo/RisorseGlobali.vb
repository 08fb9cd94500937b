''' <summary>
''' The login form lives as long as the program: it is the main form of the message loop, hidden
''' while frmMain is open and shown again on Logout.
''' </summary>
Public Module RisorseGlobali

    Public frmLogIn As frmLogIn

End Module
