''' <summary>
''' Wizard tab control of frmConfigurazione: the user cannot change page by the tabs or the keyboard,
''' pages change only when the code sets SelectedIndex (the wizard buttons).
''' </summary>
Public Class cntTabWizard
    Inherits TabControl

    Private cambioDaCodice As Boolean

    Public Shadows Property SelectedIndex As Integer
        Get
            Return MyBase.SelectedIndex
        End Get
        Set(value As Integer)
            cambioDaCodice = True
            Try
                MyBase.SelectedIndex = value
            Finally
                cambioDaCodice = False
            End Try
        End Set
    End Property

    Protected Overrides Sub OnSelecting(e As TabControlCancelEventArgs)
        If Not cambioDaCodice Then e.Cancel = True
        MyBase.OnSelecting(e)
    End Sub

End Class
