''' <summary>
''' Lets the user pick either dynamic parameters or fixed line settings (baud rate, parity, data
''' bits, stop bits, flow control) for the port selected in MainForm's tree view. On load the form
''' fills the combo boxes and reads the bundle, side and port from the selected node and its two
''' ancestors. It keeps them in the form fields and asks BundleGetRealPortParameters for current
''' values, turning numeric codes into combo text. The radio buttons enable or disable the combos,
''' and OK writes the chosen mode back with the same codes before closing.
''' </summary>
Public Class FormRealPortSettings

    ''' <summary>
    ''' Captured once in Load, so Ok_Click writes to the port selected when the form opened even if
    ''' the tree selection changes later.
    ''' </summary>
    Dim gBundleName As String
    Dim gPortName As String
    Dim gSide As MainForm.portSide

    Private Sub FormRealPortSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim br As Integer
        Dim pr As Integer
        Dim sb As Integer
        Dim fc As Integer
        Dim db As Integer
        Dim ret As Boolean


        ' Item order matters for the SelectedIndex defaults below; inserting an item shifts which
        ' value each index picks.
        Me.ComboBaudrate.Items.Add("110")
        Me.ComboBaudrate.Items.Add("300")
        Me.ComboBaudrate.Items.Add("600")
        Me.ComboBaudrate.Items.Add("1200")
        Me.ComboBaudrate.Items.Add("2400")
        Me.ComboBaudrate.Items.Add("4800")
        Me.ComboBaudrate.Items.Add("9600")
        Me.ComboBaudrate.Items.Add("14400")
        Me.ComboBaudrate.Items.Add("19200")
        Me.ComboBaudrate.Items.Add("38400")
        Me.ComboBaudrate.Items.Add("56000")
        Me.ComboBaudrate.Items.Add("57600")
        Me.ComboBaudrate.Items.Add("115200")
        Me.ComboBaudrate.Items.Add("128000")
        Me.ComboBaudrate.Items.Add("256000")
        Me.ComboParity.Items.Add("No parity")
        Me.ComboParity.Items.Add("Odd")
        Me.ComboParity.Items.Add("Even")
        Me.ComboParity.Items.Add("Mark")
        Me.ComboParity.Items.Add("Space")
        Me.ComboDatabits.Items.Add("5")
        Me.ComboDatabits.Items.Add("6")
        Me.ComboDatabits.Items.Add("7")
        Me.ComboDatabits.Items.Add("8")
        Me.ComboStopbits.Items.Add("1 stop bit")
        Me.ComboStopbits.Items.Add("2 stop bit")
        Me.ComboFlow.Items.Add("Hardware")
        Me.ComboFlow.Items.Add("Xon/Xoff")
        Me.ComboFlow.Items.Add("None")

        ' Defaults used when no stored parameters are found: index 6 is "9600", index 2 is "7"
        ' data bits and "None" flow, and index 0 is "No parity" and "1 stop bit".
        Me.ComboBaudrate.SelectedIndex = 6
        Me.ComboParity.SelectedIndex = 0
        Me.ComboDatabits.SelectedIndex = 2
        Me.ComboStopbits.SelectedIndex = 0
        Me.ComboFlow.SelectedIndex = 2

        Dim bundle As String
        ' The tree is read as bundle, then IN/OUT, then port, so the selected node needs two
        ' ancestors; otherwise Parent is Nothing and this line throws.
        bundle = MainForm.MainTreeView.SelectedNode.Parent.Parent.Text
        Dim port As String
        Dim side As MainForm.portSide
        Dim sideText As String
        sideText = MainForm.MainTreeView.SelectedNode.Parent.Text
        port = MainForm.MainTreeView.SelectedNode.Text
        ' Side text other than "IN" or "OUT" leaves side at the enum's default value.
        If (sideText = "IN") Then
            side = MainForm.portSide.portInput
        ElseIf (sideText = "OUT") Then
            side = MainForm.portSide.portOutput
        End If
        gBundleName = bundle
        gPortName = port
        gSide = side

        ' With pr, sb and fc at zero, the mappings below give No parity, 1 stop bit and None flow.
        br = 0
        pr = 0
        db = 0
        sb = 0
        fc = 0
        ret = BundleGetRealPortParameters(bundle, side, port, br, pr, db, sb, fc)
        ' A True result switches to fixed mode; codes with no matching case keep the default item,
        ' so sb = 1 keeps "1 stop bit" and db = 9 keeps "7".
        If (ret = True) Then
            Me.RadioButton2.Checked = True
            ' The integer is converted to its text, so a rate not in the list, such as 31250,
            ' still shows in the editable combo.
            Me.ComboBaudrate.Text = br
            ' Stop bits use code 0 for one and 2 for two, the same codes Ok_Click writes.
            If (sb = 0) Then
                Me.ComboStopbits.Text = "1 stop bit"
            End If
            If (sb = 2) Then
                Me.ComboStopbits.Text = "2 stop bit"
            End If
            If (db = 5) Then
                Me.ComboDatabits.Text = "5"
            End If
            If (db = 6) Then
                Me.ComboDatabits.Text = "6"
            End If
            If (db = 7) Then
                Me.ComboDatabits.Text = "7"
            End If
            If (db = 8) Then
                Me.ComboDatabits.Text = "8"
            End If
            ' Parity codes 0 to 4 follow the parity item order, and Ok_Click inverts this mapping.
            If (pr = 0) Then
                Me.ComboParity.Text = "No parity"
            End If
            If (pr = 1) Then
                Me.ComboParity.Text = "Odd"
            End If
            If (pr = 2) Then
                Me.ComboParity.Text = "Even"
            End If
            If (pr = 3) Then
                Me.ComboParity.Text = "Mark"
            End If
            If (pr = 4) Then
                Me.ComboParity.Text = "Space"
            End If
            ' Flow codes run opposite to the item order: 0 is None, 1 Xon/Xoff, 2 Hardware.
            If (fc = 0) Then
                Me.ComboFlow.Text = "None"
            End If
            If (fc = 1) Then
                Me.ComboFlow.Text = "Xon/Xoff"
            End If
            If (fc = 2) Then
                Me.ComboFlow.Text = "Hardware"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires on any change of this button's state, in either direction, and disables all five
    ''' combos.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Me.ComboBaudrate.Enabled = False
        Me.ComboDatabits.Enabled = False
        Me.ComboFlow.Enabled = False
        Me.ComboStopbits.Enabled = False
        Me.ComboParity.Enabled = False
    End Sub

    ''' <summary>
    ''' Load checks this button when stored parameters exist, so the combos start out editable in
    ''' that case.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        Me.ComboBaudrate.Enabled = True
        Me.ComboDatabits.Enabled = True
        Me.ComboFlow.Enabled = True
        Me.ComboStopbits.Enabled = True
        Me.ComboParity.Enabled = True
    End Sub

    ''' <summary>
    ''' Closes without writing anything back.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim ret As Boolean
        Dim br As Long
        Dim db As Long
        Dim pr As Integer
        Dim sb As Long
        Dim fc As Integer


        ' If neither button is checked, nothing is written and the form just closes.
        If (Me.RadioButton1.Checked = True) Then
            ret = BundleSetDynamicParametersForRealPort(gBundleName, gSide, gPortName)
            If (ret = False) Then
                MainForm.ShowError("BundleSetDynamicParametersForRealPort")
            End If
        End If
        If (Me.RadioButton2.Checked = True) Then
            ' The combos are editable, so the text is converted implicitly and must be numeric.
            ' For example, "9600" becomes 9600; other text is refused and the dialog stays open.
            If Not IsNumeric(Me.ComboBaudrate.Text) Or Not IsNumeric(Me.ComboDatabits.Text) Then
                MsgBox("Baud rate and data bits must be numbers.")
                Exit Sub
            End If
            br = Me.ComboBaudrate.Text
            db = Me.ComboDatabits.Text
            ' Matching is case-insensitive, so typed "odd" gives 1; unmatched text leaves pr at 0,
            ' written as No parity.
            If (StrComp("No parity", Me.ComboParity.Text, CompareMethod.Text) = 0) Then
                pr = 0
            End If

            If (StrComp("Odd", Me.ComboParity.Text, CompareMethod.Text) = 0) Then
                pr = 1
            End If

            If (StrComp("Even", Me.ComboParity.Text, CompareMethod.Text) = 0) Then
                pr = 2
            End If

            If (StrComp("Mark", Me.ComboParity.Text, CompareMethod.Text) = 0) Then
                pr = 3
            End If

            If (StrComp("Space", Me.ComboParity.Text, CompareMethod.Text) = 0) Then
                pr = 4
            End If

            ' Unmatched stop-bit text leaves sb at 0, meaning one stop bit.
            If (StrComp("1 stop bit", Me.ComboStopbits.Text, CompareMethod.Text) = 0) Then
                sb = 0
            End If

            If (StrComp("2 stop bit", Me.ComboStopbits.Text, CompareMethod.Text) = 0) Then
                sb = 2
            End If

            ' Unmatched flow text is therefore written as None.
            fc = 0
            If (StrComp("None", Me.ComboFlow.Text, CompareMethod.Text) = 0) Then
                fc = 0
            End If

            If (StrComp("Xon/Xoff", Me.ComboFlow.Text, CompareMethod.Text) = 0) Then
                fc = 1
            End If

            If (StrComp("Hardware", Me.ComboFlow.Text, CompareMethod.Text) = 0) Then
                fc = 2
            End If

            ' Uses the same codes Load decodes, so saved values display the same way when read
            ' back.
            ret = BundleSetRealPortParameters(gBundleName, gSide, gPortName, br, pr, db, sb, fc)
            If (ret = False) Then
                MainForm.ShowError("BundleSetRealPortParameters")
            End If

        End If

        ' Also runs after a failed set call, so the error message is the only feedback and the
        ' dialog must be reopened to retry.
        Me.Close()
    End Sub
End Class
