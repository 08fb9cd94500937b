''' <summary>
''' Base of every Leggi Ruolo form: on Load it takes the colours of the licence edition.
''' </summary>
Public Class LeggiRuoloForm
    Inherits Form

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The handle exists by now, as SetInterface's Invoke needs.
        InterfaceChanger.SetInterface(Me, InterfaceChanger.FormTypes.Standard)
        MyBase.OnLoad(e)
    End Sub

End Class
