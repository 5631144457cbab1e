Imports Conaito.Office2Silverlight
Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Main Form class
''' </summary>
Partial Public Class FormMain
    ''' <summary>
    ''' The open document, its settings and the last error state all live on this one instance,
    ''' which both the UI thread and the background worker use.
    ''' </summary>
    Private _officeConverter As New OfficeConverter()

    ''' <summary>
    ''' _outputDir is always the folder of _outputXapPath. Both stay Nothing until a document is
    ''' opened, and the buttons that use them start disabled.
    ''' </summary>
    Private _outputDir As String, _outputXapPath As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Handles the Load event of the FormMain control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text &= ". Version: " & _officeConverter.GetVersion()

        lblLicenseInfo.Text = "Current License Info: " & _officeConverter.GetLicenseInfo()
    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnInput control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub btnInput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInput.Click
        Dim ofd As New OpenFileDialog()

        ofd.Title = "Select MS Office Document"
        ofd.Filter = "MS Office files |*.doc;*.docx;*.ppt;*.pptx;*.xls;*.xlsx;*.vsd;*.pub;*.xps"

        If ofd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            _officeConverter.OpenDocument(ofd.FileName)

            ' The converter reports failure through ErrorReturned and ErrorMessage rather than by
            ' throwing.
            If _officeConverter.ErrorReturned Then
                Dim s = String.Format("Error: {0}", _officeConverter.ErrorMessage)
                lblStatus.Text = s

                MessageBox.Show(s)

                Return
            End If

            _outputDir = Path.GetDirectoryName(ofd.FileName)
            ' The default output sits next to the source, for example C:\docs\report.pptx gives
            ' C:\docs\report.xap.
            _outputXapPath = Path.Combine(_outputDir, Path.GetFileNameWithoutExtension(ofd.FileName) & ".xap")

            tbSource.Text = _officeConverter.Document.Path

            btnOutput.Enabled = True
            tbOutput.Enabled = True
            tbOutput.Text = _outputXapPath

            btnConvert.Enabled = True

            ' Outputs from an earlier document no longer match, so these stay off until the next
            ' successful conversion.
            btnRunHtml.Enabled = False
            btnRunExe.Enabled = False
            btnOpenOutputFolder.Enabled = False

            lblStatus.Text = String.Format("Document '{0}' opened.", Path.GetFileName(_officeConverter.Document.Path))
        End If
    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnConvert control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub btnConvert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConvert.Click
        lblStatus.Text = "Generating... Please wait..."
        ' Disabling the panel blocks a second Convert click while the worker is busy, because
        ' RunWorkerAsync throws if it is already running. It also stops the paths from changing
        ' mid-run. RunWorkerCompleted enables it again.
        pnlContent.Enabled = False

        ' Checkbox values are copied into the settings here, on the UI thread, so the worker never
        ' reads controls.
        _officeConverter.Settings.CreateOutputFolderIfNotExists = chkCreateOutputDirectory.Checked

        _officeConverter.Settings.GenerateThumbnail = chkGenerateThumb.Checked

        _officeConverter.Settings.GenerateHTML = chkGenerateHTML.Checked

        _officeConverter.Settings.GenerateEXE = chkGenerateEXE.Checked

        bwConverter.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event of the chkGenerateHTML control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub chkGenerateHTML_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkGenerateHTML.CheckedChanged
        _officeConverter.Settings.GenerateHTML = chkGenerateHTML.Enabled
    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnRunHtml control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub btnRunHtml_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRunHtml.Click
        ' For example, C:\docs\report.xap becomes C:\docs\report.html.
        Process.Start(Path.ChangeExtension(_outputXapPath, ".html"))
    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnOpenOutputFolder control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub btnOpenOutputFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenOutputFolder.Click
        ' Starting a folder path opens it in the Windows shell.
        Process.Start(_outputDir)
    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnLicenseActivate control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub btnLicenseActivate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLicenseActivate.Click
        _officeConverter.SetLicenseKey(tbLicenseKey.Text)
        If _officeConverter.ErrorReturned Then
            MessageBox.Show(_officeConverter.ErrorMessage)
        Else
            lblLicenseInfo.Text = "Current License Info: " & _officeConverter.GetLicenseInfo()
        End If
    End Sub

    ''' <summary>
    ''' Handles the TextChanged event of the tbLicenseKey control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub tbLicenseKey_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbLicenseKey.TextChanged
        ' A key made only of spaces leaves the button disabled.
        btnLicenseActivate.Enabled = tbLicenseKey.Text.Trim().Length > 0
    End Sub

    ''' <summary>
    ''' Handles the DoWork event of the bwConverter control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="DoWorkEventArgs"/> instance containing the event data.</param>
    Private Sub bwConverter_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bwConverter.DoWork
        ' This runs on a worker thread, so it must not touch any controls. Failures are read
        ' afterwards from ErrorReturned in RunWorkerCompleted.
        _officeConverter.ConvertToSilverlight(_outputXapPath)
    End Sub

    ''' <summary>
    ''' Handles the RunWorkerCompleted event of the bwConverter control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="RunWorkerCompletedEventArgs"/> instance containing the event data.</param>
    Private Sub bwConverter_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bwConverter.RunWorkerCompleted
        ' This runs back on the UI thread. The panel is re-enabled before the error check so the
        ' form stays usable after a failure.
        pnlContent.Enabled = True
        If _officeConverter.ErrorReturned Then
            Dim s = String.Format("Error: {0}", _officeConverter.ErrorMessage)
            lblStatus.Text = s

            MessageBox.Show(s)
        Else
            ' Only the outputs requested for this run get a Run button.
            btnRunHtml.Enabled = _officeConverter.Settings.GenerateHTML
            btnRunExe.Enabled = _officeConverter.Settings.GenerateEXE

            btnOpenOutputFolder.Enabled = True

            lblStatus.Text = String.Format("Silverlight generated succesfully as '{0}'.", _outputXapPath)
        End If
    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnOutput control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub btnOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOutput.Click
        Dim sfd = New SaveFileDialog()

        ' The dialog opens on the current output path.
        sfd.FileName = tbOutput.Text

        If sfd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            tbOutput.Text = sfd.FileName
            _outputXapPath = sfd.FileName
            ' The folder is re-derived from the chosen file so Open Output Folder opens where the
            ' package was written.
            _outputDir = Path.GetDirectoryName(_outputXapPath)
        End If
    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnRunExe control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub btnRunExe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRunExe.Click
        ' For example, C:\docs\report.xap becomes C:\docs\report.exe.
        Process.Start(Path.ChangeExtension(_outputXapPath, ".exe"))
    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event of the chkGenerateEXE control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub chkGenerateEXE_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkGenerateEXE.CheckedChanged
        _officeConverter.Settings.GenerateEXE = chkGenerateEXE.Checked
    End Sub
End Class
