''' <summary>
''' Options dialog that loads settings from the registry through MyRegistry into its controls on
''' Load, checks numeric fields when OK is pressed, and writes everything back only if every check
''' passes. The chosen Profibus hardware radio button decides which controls are enabled or visible,
''' through SetDependencies, which runs after loading and on each radio change. iOldLanguage keeps
''' the language read at load so saving can tell whether strings must be reloaded. m_sPortNames maps
''' stored serial port keys to the friendly names shown, so the displayed text can be turned back
''' into its key. FDL fields are checked and written only while Softing is selected, so both steps
''' use the same condition.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' LCID read from the "Language" key at load, 1033 if absent; SaveOptions compares the new
    ''' choice against it to decide whether to reload the dictionary and refresh the main form.
    ''' </summary>
    Private iOldLanguage As Integer


    ''' <summary>
    ''' CheckOptions stops at the first bad field and leaves the dialog open with focus on it;
    ''' SaveOptions runs only after every check passes, so no registry key is written from a partly
    ''' invalid form.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If CheckOptions() Then
            SaveOptions()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Edits live only in the controls until SaveOptions runs, so closing here discards them and
    ''' leaves the registry untouched.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LanguageSupport.GetNLSStrings(Me, Nothing)
        Call LoadOptions()
    End Sub

    Private Sub LoadOptions()
        Dim iLanguage As Integer
        ' CInt is not guarded here, so a non-numeric stored language value throws out of the Load
        ' handler.
        iOldLanguage = CInt(MyRegistry.RegReadValue("Language", "1033"))
        cboLanguage.Items.Clear()
        ' iLanguage starts at 0, so if the stored LCID matches no entry, for example 1031 missing
        ' from Languages, the first language is selected.
        For i As Integer = 0 To LanguageSupport.Languages.Length - 1
            cboLanguage.Items.Add(LanguageSupport.Languages(i).Text)
            If LanguageSupport.Languages(i).LCID = iOldLanguage Then
                iLanguage = i
            End If
        Next
        cboLanguage.SelectedItem = LanguageSupport.Languages(iLanguage).Text

        'Profibus
        Try
            ' Each hardware key holds a number, and any nonzero value selects that option.
            optPBHWSiemensCP.Checked = (CLng(MyRegistry.RegReadValue("SimNetPBHW", "0")) <> 0)
            optPBHWIfak.Checked = (CLng(MyRegistry.RegReadValue("IfakPBHW", "0")) <> 0)
            ' A later option wins over an earlier one, as the radio group clears the others, so
            ' Softing, assigned last, wins whenever its value is nonzero. A non-numeric value in
            ' any key falls to the Catch, which selects Softing.
            optPBHWSofting.Checked = (CLng(MyRegistry.RegReadValue("SoftingPBHW", "1")) <> 0)
        Catch ex As Exception
            ' Softing is the fallback hardware whenever any of the three keys cannot be parsed.
            optPBHWSiemensCP.Checked = False
            optPBHWSofting.Checked = True
        End Try
        ' Only the exact string "2" selects CP2; a missing key (default "1") or any other text
        ' selects CP1, matching SaveOptions, which writes "1" for CP1 and "2" otherwise.
        If MyRegistry.RegReadValue("SimNetPBAccessPoint", "1") = "2" Then
            optCP2.Checked = True
        Else
            optCP1.Checked = True
        End If
        txtSIInterfaceNumber.Text = MyRegistry.RegReadValue("SoftingPBInterfaceNumber", "0")
        ' The default is empty, so with Ifak selected CheckOptions rejects the field until a
        ' number from 0 to 9 is entered.
        txtIfakDeviceNumber.Text = MyRegistry.RegReadValue("IfakPBDevicNumber", "")

        'Modbus
        m_sPortNames = SerialPortHelper.GetSerialFriendlyNames()
        ' The combo lists the friendly names (dictionary values), while the registry stores the
        ' matching key.
        cboModBusSerialPort.Items.Clear()
        For Each oPortname As KeyValuePair(Of String, String) In m_sPortNames
            cboModBusSerialPort.Items.Add(oPortname.Value)
        Next
        Dim sSerialPort As String
        sSerialPort = MyRegistry.RegReadValue("ModbusSerialPort", "COM1")
        ' If the stored port is not present now, the combo text stays blank, SaveOptions then
        ' finds no matching name, and the old ModbusSerialPort value is kept.
        If m_sPortNames.ContainsKey(sSerialPort) Then
            cboModBusSerialPort.Text = m_sPortNames(sSerialPort)
        End If
        ' Setting Text accepts a value that is not in the list, so any stored baud rate is shown
        ' as is.
        cboModbusBaudrate.Text = MyRegistry.RegReadValue("ModbusBaudrate", "19200")
        ' The stored value is a list index written back from SelectedIndex; a number beyond the
        ' parity items makes this assignment throw.
        cboModbusParity.SelectedIndex = CInt(MyRegistry.RegReadValue("ModbusParity", "0"))
        txtTimeOut.Text = MyRegistry.RegReadValue("ModbusTimeOut", "100")
        txtTries.Text = MyRegistry.RegReadValue("ModbusTries", "3")

        'FDL
        cboBaudrate.SelectedIndex = CInt(MyRegistry.RegReadValue("FDLSpeed", "3"))
        ' With no keys stored, these defaults equal the cmdStandard preset for baud rate indexes 0
        ' to 3, which includes the default FDLSpeed of 3.
        txtStationAddress.Text = MyRegistry.RegReadValue("FDLStationAdr", "2")
        txtHSA.Text = MyRegistry.RegReadValue("FDLHSA", "126")
        txtRetryLimit.Text = MyRegistry.RegReadValue("FDLRetryLimit", "1")
        txtGAP.Text = MyRegistry.RegReadValue("FDLGAP", "1")
        txtTSlot.Text = MyRegistry.RegReadValue("FDLSlotTime", "100")
        txtTQuiet.Text = MyRegistry.RegReadValue("FDLQuietTime", "0")
        txtTTR.Text = MyRegistry.RegReadValue("FDLTTR", "50000")
        txtTSetup.Text = MyRegistry.RegReadValue("FDLSetupTime", "1")
        txtMinTSDR.Text = MyRegistry.RegReadValue("FDLMinTSDR", "11")
        txtMaxTSDR.Text = MyRegistry.RegReadValue("FDLMaxTSDR", "60")

        'CoDeSys
        txtSlaveWatchdog.Text = MyRegistry.RegReadValue("SlaveWatchdog", "1000")

        ' CheckedChanged fires only when a value actually changes, so this call brings enabled and
        ' visible states into line even when the loaded radio state equals the designer state.
        Call SetDependencies()

    End Sub

    ''' <summary>
    ''' Parses the text with CType to Long and accepts it only if lMin &lt;= value &lt;= lMax, both
    ''' ends included. For the range 2 to 126, "1" fails the range test and "abc" fails the parse;
    ''' both show the same message, built from three localized fragments around the bounds with
    ''' sName as its title, move focus to the field and return False.
    ''' </summary>
    Private Function CheckNumericField(ByVal Ctrl As System.Windows.Forms.MaskedTextBox, _
                                       ByVal lMin As Long, _
                                       ByVal lMax As Long, _
                                       ByVal sName As String) As Boolean
        Dim lValue As Long = -1

        Try
            lValue = CType(Ctrl.Text, Long)
        Catch Ex As Exception
            MessageBox.Show(LanguageSupport.GetNLSString("INVALIDNUMERICVALUE1") & " " & lMin.ToString & " " & LanguageSupport.GetNLSString("INVALIDNUMERICVALUE2") & " " & lMax.ToString & " " & LanguageSupport.GetNLSString("INVALIDNUMERICVALUE3"), _
                            sName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Ctrl.Focus()
            Return False
        End Try

        If (lValue < lMin) Or (lValue > lMax) Then
            MessageBox.Show(LanguageSupport.GetNLSString("INVALIDNUMERICVALUE1") & " " & lMin.ToString & " " & LanguageSupport.GetNLSString("INVALIDNUMERICVALUE2") & " " & lMax.ToString & " " & LanguageSupport.GetNLSString("INVALIDNUMERICVALUE3"), _
                            sName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Ctrl.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fields are checked in order and the first failure ends the check, so only one message
    ''' appears and focus lands on that field. The watchdog is checked whatever hardware is chosen.
    ''' </summary>
    Private Function CheckOptions() As Boolean
        'Profibus
        If optPBHWSofting.Checked Then
            If Not CheckNumericField(txtSIInterfaceNumber, 0, 9, lblInterfaceNumber.Text) Then Return False
        End If

        'Ifak Profi
        If optPBHWIfak.Checked Then
            If Not CheckNumericField(txtIfakDeviceNumber, 0, 9, lblDeviceNumber.Text) Then Return False
        End If

        'FDL
        If optPBHWSofting.Checked Then
            'Station Address
            If Not CheckNumericField(txtStationAddress, 0, 126, LanguageSupport.GetNLSString("STATIONADDRESS")) Then Return False
            'Highest Station Address
            If Not CheckNumericField(txtHSA, 2, 126, lblHSA.Text) Then Return False
            'Retry Limit
            If Not CheckNumericField(txtRetryLimit, 1, 32, lblRetryLimit.Text) Then Return False
            'GAP
            If Not CheckNumericField(txtGAP, 1, 100, lblGAP.Text) Then Return False
            'Slot Time
            If Not CheckNumericField(txtTSlot, 1, 1000, lblTSlot.Text) Then Return False
            'Quiet Time
            If Not CheckNumericField(txtTQuiet, 0, 28, lblTQuiet.Text) Then Return False
            'TTR
            If Not CheckNumericField(txtTTR, 1, 3000000, lblTTR.Text) Then Return False
            'Setup Time
            If Not CheckNumericField(txtTSetup, 0, 100, lblTSetup.Text) Then Return False
            'Min Station Delay
            If Not CheckNumericField(txtMinTSDR, 11, 1000, lblMinTSDR.Text) Then Return False
            'Max Station Delay
            If Not CheckNumericField(txtMaxTSDR, 11, 1000, lblMaxTSDR.Text) Then Return False
        End If

        'CoDeSys
        'Watchdog
        If Not CheckNumericField(txtSlaveWatchdog, 100, 625000, lblSlaveWatchdog.Text) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Runs only after CheckOptions has passed. It maps the selected language text back to its
    ''' LCID, writes every group of settings, and writes FDL values only for Softing.
    ''' </summary>
    Private Sub SaveOptions()
        'General
        Dim sTmp As String = ""
        Dim iLanguage As Integer

        ' The combo holds only display texts, so the LCID is found by matching this text against
        ' Languages.
        sTmp = cboLanguage.SelectedItem.ToString
        For iLanguage = 0 To LanguageSupport.Languages.Length - 1
            If LanguageSupport.Languages(iLanguage).Text = sTmp Then
                MyRegistry.RegWriteValue("Language", LanguageSupport.Languages(iLanguage).LCID.ToString)
                ' Only a real language change reloads the dictionary; if loading fails, the stored
                ' language is reset to 1033 while the rest of the save goes on.
                If LanguageSupport.Languages(iLanguage).LCID <> iOldLanguage Then
                    If Not LanguageSupport.SetLanguageFromFile(My.Application.Info.DirectoryPath & "\FeldbusTestMasterDictionary.xml", CStr(LanguageSupport.Languages(iLanguage).LCID)) Then
                        MyRegistry.RegWriteValue("Language", "1033")
                    End If
                    ' Re-applies strings to the main form so the new language shows without a
                    ' restart.
                    LanguageSupport.GetNLSStrings(frmMain, Nothing)
                    MsgBox(LanguageSupport.GetNLSString("LANGUAGECHANGED"), MsgBoxStyle.Information)
                End If
            End If
        Next

        'Profibus
        MyRegistry.RegWriteValue("SimNetPBHW", IIf(optPBHWSiemensCP.Checked, "1", "0").ToString)
        ' Each radio is stored as "1" or "0"; LoadOptions reads them in a fixed order that settles
        ' any key set to nonzero by hand.
        MyRegistry.RegWriteValue("SoftingPBHW", IIf(optPBHWSofting.Checked, "1", "0").ToString)
        MyRegistry.RegWriteValue("IfakPBHW", IIf(optPBHWIfak.Checked, "1", "0").ToString)
        MyRegistry.RegWriteValue("SimNetPBAccessPoint", IIf(optCP1.Checked, "1", "2").ToString)
        MyRegistry.RegWriteValue("SoftingPBInterfaceNumber", txtSIInterfaceNumber.Text)
        MyRegistry.RegWriteValue("IfakPBDevicNumber", txtIfakDeviceNumber.Text)

        'ModBus
        For Each oPortname As KeyValuePair(Of String, String) In m_sPortNames
            ' Reverse lookup from the shown friendly name to its key; the first match is written
            ' and the loop ends.
            If oPortname.Value = cboModBusSerialPort.Text Then
                MyRegistry.RegWriteValue("ModbusSerialPort", oPortname.Key)
                Exit For
            End If
        Next
        MyRegistry.RegWriteValue("ModbusBaudrate", cboModbusBaudrate.Text)
        ' Parity is stored as its list index and restored through SelectedIndex in LoadOptions.
        MyRegistry.RegWriteValue("ModbusParity", cboModbusParity.SelectedIndex.ToString)
        MyRegistry.RegWriteValue("ModbusTimeOut", txtTimeOut.Text)
        MyRegistry.RegWriteValue("ModbusTries", txtTries.Text)


        ' Uses the same condition as the FDL checks in CheckOptions, so FDL text that was never
        ' validated is never stored.
        If optPBHWSofting.Checked Then
            'FDL
            MyRegistry.RegWriteValue("FDLSpeed", cboBaudrate.SelectedIndex.ToString)
            MyRegistry.RegWriteValue("FDLStationAdr", txtStationAddress.Text)
            MyRegistry.RegWriteValue("FDLHSA", txtHSA.Text)
            MyRegistry.RegWriteValue("FDLRetryLimit", txtRetryLimit.Text)
            MyRegistry.RegWriteValue("FDLGAP", txtGAP.Text)
            MyRegistry.RegWriteValue("FDLSlotTime", txtTSlot.Text)
            MyRegistry.RegWriteValue("FDLQuietTime", txtTQuiet.Text)
            MyRegistry.RegWriteValue("FDLTTR", txtTTR.Text)
            MyRegistry.RegWriteValue("FDLSetupTime", txtTSetup.Text)
            MyRegistry.RegWriteValue("FDLMinTSDR", txtMinTSDR.Text)
            MyRegistry.RegWriteValue("FDLMaxTSDR", txtMaxTSDR.Text)
        End If

        'CoDeSys
        MyRegistry.RegWriteValue("SlaveWatchdog", txtSlaveWatchdog.Text)

    End Sub

    ''' <summary>
    ''' Siemens CP enables the access point choice and the PG/PC interface button; Softing enables
    ''' the interface number and shows the FDL and timing groups plus the standard and control panel
    ''' buttons; Ifak enables the device number. Hidden or disabled fields keep their values.
    ''' </summary>
    Private Sub SetDependencies()
        optCP1.Enabled = optPBHWSiemensCP.Checked
        optCP2.Enabled = optPBHWSiemensCP.Checked
        txtSIInterfaceNumber.Enabled = optPBHWSofting.Checked
        txtIfakDeviceNumber.Enabled = optPBHWIfak.Checked
        grpFDLParameter.Visible = optPBHWSofting.Checked
        grpTiming.Visible = optPBHWSofting.Checked
        cmdStandard.Visible = optPBHWSofting.Checked
        cmdPBCtrlPanelApp.Visible = optPBHWSofting.Checked
        cmdSetPGPCInterface.Visible = optPBHWSiemensCP.Checked
    End Sub

    ''' <summary>
    ''' Switching radios raises CheckedChanged on both the old and the new button, so
    ''' SetDependencies can run twice; it only reads current states, so the result is the same.
    ''' </summary>
    Private Sub optPBHWSiemensCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPBHWSiemensCP.CheckedChanged
        Call SetDependencies()
    End Sub

    Private Sub optPBHWSofting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPBHWSofting.CheckedChanged
        Call SetDependencies()
    End Sub

    Private Sub optPBHWIfak_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPBHWIfak.CheckedChanged
        Call SetDependencies()
    End Sub

    ''' <summary>
    ''' Opens a control panel applet through rundll32; an exception while starting the process is
    ''' shown with a localized prefix and the full exception text.
    ''' </summary>
    Private Sub cmdSetPGPCInterface_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetPGPCInterface.Click
        Try
            Shell("rundll32.exe shell32.dll,Control_RunDLL S7EPATDX.cpl", AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(LanguageSupport.GetNLSString("ERRORCALLINGCPL") & Environment.NewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub cmdPBCtrlPanelApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPBCtrlPanelApp.Click
        Try
            Shell("rundll32.exe shell32.dll,Control_RunDLL pbcpl.cpl", AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(LanguageSupport.GetNLSString("ERRORCALLINGCPL") & Environment.NewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the timing fields with a preset chosen by the FDL baud rate index; station address and
    ''' HSA are left alone, and an index outside 0 to 11, such as -1 with nothing selected, changes
    ''' nothing. Every preset lies inside the CheckOptions ranges; for example, index 9 gives TTR
    ''' 2400000 within 1 to 3000000 and max TSDR 800 within 11 to 1000. Values stay in the controls
    ''' until OK saves them.
    ''' </summary>
    Private Sub cmdStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStandard.Click
        Select Case cboBaudrate.SelectedIndex
            Case 0, 1, 2, 3
                txtTSlot.Text = "100"
                txtMinTSDR.Text = "11"
                txtMaxTSDR.Text = "60"
                txtTQuiet.Text = "0"
                txtTSetup.Text = "1"
                txtGAP.Text = "1"
                txtTTR.Text = "50000"
                txtRetryLimit.Text = "1"
            Case 4, 5
                txtTSlot.Text = "200"
                txtMinTSDR.Text = "11"
                txtMaxTSDR.Text = "100"
                txtTQuiet.Text = "0"
                txtTSetup.Text = "1"
                txtGAP.Text = "1"
                txtTTR.Text = "100000"
                txtRetryLimit.Text = "1"
            Case 6
                txtTSlot.Text = "300"
                txtMinTSDR.Text = "11"
                txtMaxTSDR.Text = "150"
                txtTQuiet.Text = "0"
                txtTSetup.Text = "1"
                txtGAP.Text = "10"
                txtTTR.Text = "300000"
                txtRetryLimit.Text = "1"
            Case 7
                txtTSlot.Text = "400"
                txtMinTSDR.Text = "11"
                txtMaxTSDR.Text = "250"
                txtTQuiet.Text = "3"
                txtTSetup.Text = "4"
                txtGAP.Text = "10"
                txtTTR.Text = "600000"
                txtRetryLimit.Text = "2"
            Case 8
                txtTSlot.Text = "600"
                txtMinTSDR.Text = "11"
                txtMaxTSDR.Text = "450"
                txtTQuiet.Text = "6"
                txtTSetup.Text = "8"
                txtGAP.Text = "10"
                txtTTR.Text = "1200000"
                txtRetryLimit.Text = "3"
            Case 9
                txtTSlot.Text = "1000"
                txtMinTSDR.Text = "11"
                txtMaxTSDR.Text = "800"
                txtTQuiet.Text = "9"
                txtTSetup.Text = "16"
                txtGAP.Text = "10"
                txtTTR.Text = "2400000"
                txtRetryLimit.Text = "4"
            Case 10, 11
                txtTSlot.Text = "640"
                txtMinTSDR.Text = "11"
                txtMaxTSDR.Text = "400"
                txtTQuiet.Text = "0"
                txtTSetup.Text = "95"
                txtGAP.Text = "10"
                txtTTR.Text = "50000"
                txtRetryLimit.Text = "1"
        End Select
    End Sub
    ''' <summary>
    ''' Filled in LoadOptions with keys compared against the stored ModbusSerialPort value and
    ''' values shown in the combo; SaveOptions relies on it already being filled.
    ''' </summary>
    Private m_sPortNames As Dictionary(Of String, String)

    Private Sub cboModbusBaudrate_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboModbusBaudrate.SelectedIndexChanged

    End Sub
End Class
