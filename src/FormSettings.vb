' Settings dialog: on load it reads four boolean options into checkboxes and keeps the print
' option's starting value in Pval. On OK it writes the options back, calls BundleUpdateSettings
' and closes. Each failed read or update is reported through MainForm.ShowError.
Imports VB.net.MainForm


Public Class FormSettings

    ''' <summary>
    ''' Print option as read at load; OK compares against it to see whether that option changed.
    ''' </summary>
    Private Pval As Boolean

    Private Sub FormSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' One variable serves all four reads. It is cleared before each one, so a failed read,
        ' which is logged, leaves its checkbox unchecked.
        Dim Target As Boolean

        If Not OptionGetPortToPrint(Target) Then MainForm.ShowError("OptionGetPortToPrint")
        chkPrint.Checked = Target
        Pval = Target

        Target = False
        If Not OptionGetIgnoreErrorsOnPortCreation(Target) Then MainForm.ShowError("OptionGetIgnoreErrorsOnPortCreation")
        chkIgnore.Checked = Target

        Target = False
        If Not OptionGetPortsAutoOpen(Target) Then MainForm.ShowError("OptionGetPortsAutoOpen")
        chkAutoOpen.Checked = Target

        Target = False
        If Not OptionGetBaudrateEmulation(Target) Then MainForm.ShowError("OptionGetBaudrateEmulation")
        chkEmulation.Checked = Target
    End Sub


    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click


        Dim result As Boolean


        ' These three options are written on every OK, changed or not.
        OptionSetIgnoreErrors(chkIgnore.CheckState)
        OptionSetAutoOpenPort(chkAutoOpen.CheckState)
        OptionSetBaudrateEmulation(chkEmulation.CheckState)

        ' The print option is written only when it differs from its load-time value, and the
        ' restart notice shows only when it goes from off to on.
        If chkPrint.CheckState <> Pval Then
            If Pval = False Then
                MsgBox("Since now on all virtual and shared ports you create will be available to printers, however, you need to restart 'Print Spooler' service to activate this feature, or reboot your PC.")
            End If
            OptionSetPortToPrint(chkPrint.CheckState)
        End If

        ' Runs after all OptionSet calls; on failure the error is shown, yet the dialog still
        ' closes.
        result = BundleUpdateSettings()

        If Not result Then
            MainForm.ShowError("UpdateSettings")
        End If



        Close()

    End Sub
End Class
