''' <summary>
''' Shows a modal subscription notice: a message, a link to a renewal web page, a backup link, and
''' an optional panel listing extra functions. Show stores the caller's message and backup delegate,
''' picks the form height from whether the function panel is shown, fills the panel's repeater from
''' the list, and then blocks in ShowDialog until the form is closed. Each AvailableFunction
''' supplies a name, a description and a delegate. Its link runs that delegate through the link's
''' Tag.
''' </summary>
Public Class frmSubscription
    Inherits LicenseManagerForm

    Public Const HEIGHT_NO_AVAILABLE_FUNCTION As Integer = 432
    ''' <summary>
    ''' The taller form adds 218 pixels for the function panel, so it is 432 + 218 = 650.
    ''' </summary>
    Public Const HEIGHT_AVAILABLE_FUNCTION As Integer = HEIGHT_NO_AVAILABLE_FUNCTION + 218

    Private _BackupAction As System.Action
    Public Property BackupAction() As System.Action
        Get
            Return Me._BackupAction
        End Get
        Set(value As System.Action)
            Me._BackupAction = value
        End Set
    End Property

    Private _Message As String
    Public Property Message() As String
        Get
            Return Me._Message
        End Get
        Set(value As String)
            Me._Message = value
        End Set
    End Property


    ''' <summary>
    ''' The list is read only when showAvailableCommand is True. Otherwise the panel is hidden and
    ''' the list is ignored.
    ''' </summary>
    Public Overloads Sub Show(strMessaggio As String, funcBackup As System.Action, showAvailableCommand As Boolean, lstAvailableFunction As List(Of AvailableFunction))
        Me.Icon = System.Drawing.Icon.ExtractAssociatedIcon(System.Diagnostics.Process.GetCurrentProcess().MainModule.FileName)
        Me.BackupAction = funcBackup
        Me.Message = strMessaggio
        Me.lblMessage.Text = strMessaggio

        If showAvailableCommand = True Then
            Me.Height = HEIGHT_AVAILABLE_FUNCTION
            Me.pnlAvailableFunction.Visible = True
            Me.ShowAvailableCommand(lstAvailableFunction)
        Else
            Me.Height = HEIGHT_NO_AVAILABLE_FUNCTION
            Me.pnlAvailableFunction.Visible = False
        End If

        ' The call is modal, so Show returns only after the user closes the form with the confirm
        ' button or the window frame.
        Me.ShowDialog()
    End Sub


    Private Sub frmMailSeriale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnConferma_Click(sender As System.Object, e As System.EventArgs) Handles btnConferma.Click

        Me.Close()
    End Sub

    Private Sub lnkRinnovaLicenza_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRinnovaLicenza.LinkClicked
        ' Hands the renewal address to the xdg-open command, which opens it in the desktop's
        ' default handler.
        System.Diagnostics.Process.Start("xdg-open", "http://www.softwarehouse.example/rinnovo.php")

    End Sub

    Private Sub lnkBackup_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBackup.LinkClicked
        ' Runs whatever delegate the last Show call stored. The form does not close afterwards.
        Me.BackupAction.Invoke()

    End Sub


    ''' <summary>
    ''' Bindings are reset before DataSource is assigned, so each generated item uses only the
    ''' bindings below.
    ''' </summary>
    Public Sub ShowAvailableCommand(ByVal myReq As List(Of AvailableFunction))

        'Forza il refresh per eventuali problemi
        Me.repAvailableFunction.DataSource = Nothing
        '------------------------------------------------------------
        'q_FunzioniAvailable
        Me.lnkAvailableFunction.DataBindings.Clear()
        Me.lnkAvailableFunction.DataBindings.Add("Text", "", "Name")
        ' Tag holds the item's delegate. lnkAvailableFunction_Click reads it back from there.
        Me.lnkAvailableFunction.DataBindings.Add("Tag", "", "CurrentAction")

        Me.txtRequisitoAltro.DataBindings.Clear()
        Me.txtRequisitoAltro.DataBindings.Add("Text", "", "Description")

        Me.repAvailableFunction.DataSource = myReq
    End Sub

    Private Sub lnkAvailableFunction_Click(sender As System.Object, e As System.EventArgs) Handles lnkAvailableFunction.Click
        ' sender.Tag is resolved late-bound. It must hold an Action, which is supplied through the
        ' CurrentAction binding.
        CType(sender.Tag, System.Action).Invoke()
    End Sub
End Class

''' <summary>
''' Holds one entry of the function panel: a link caption, a description and the delegate that the
''' link runs.
''' </summary>
Public Class AvailableFunction
    Private _Name As String
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(value As String)
            Me._Name = value
        End Set
    End Property

    Private _Description As String
    Public Property Description() As String
        Get
            Return Me._Description
        End Get
        Set(value As String)
            Me._Description = value
        End Set
    End Property


    Private _CurrentAction As System.Action
    Public Property CurrentAction() As System.Action
        Get
            Return Me._CurrentAction
        End Get
        Set(value As System.Action)
            Me._CurrentAction = value
        End Set
    End Property

End Class
