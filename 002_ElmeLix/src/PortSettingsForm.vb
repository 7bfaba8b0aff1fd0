''' <summary>
''' Configuration for serial port
''' </summary>
Public NotInheritable Class PortSettingsForm

    ''' <summary>
    ''' Hash of the shared serial port settings taken in Load and compared in FormClosing.
    ''' </summary>
    Private oldHash As Integer

    Private isChanged As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' True only after an OK close whose stored settings hash differs from the one captured at
    ''' load.
    ''' </summary>
    Public Function IsSettingsChanged() As Boolean
        Return isChanged
    End Function

    Private Sub PortSettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oldHash = SharedState.appSerialPort.GetHashCode()
        cbxPort.Items.Clear()
        ' A blank first entry lets the user choose no port, and it stays selected when the stored
        ' port is not among the names found.
        cbxPort.Items.Add(String.Empty)
        For Each s As String In IO.Ports.SerialPort.GetPortNames()
            cbxPort.Items.Add(s)
        Next s
        cbxPort.SelectedIndex = 0
        ' Selects the stored port only on an exact string match; otherwise index 0, the blank
        ' entry, remains selected.
        For i As Integer = 0 To cbxPort.Items.Count - 1
            Dim item As String = DirectCast(cbxPort.Items(i), String)
            If item = SharedState.appSerialPort.Port Then
                cbxPort.SelectedIndex = i
                Exit For
            End If
        Next

        ' These entries are read back with Int32.Parse when the form closes with OK, so each must
        ' be an integer string.
        cbxBaud.Items.Add(StringResolver.DecodeString(515331700))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331711))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331593))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331603))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331613))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331623))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331632))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331645))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331782))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331795))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331804))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331817))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331829))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331713))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331725))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331737))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331749))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331760))
        cbxBaud.Items.Add(StringResolver.DecodeString(515331775))
        ' Index 10 is the fallback when no entry's text equals the stored baud rate; the loop
        ' below replaces it on a match.
        cbxBaud.SelectedIndex = 10
        For i As Integer = 0 To cbxBaud.Items.Count - 1
            Dim item As String = DirectCast(cbxBaud.Items(i), String)
            If item = SharedState.appSerialPort.BaudRate.ToString() Then
                cbxBaud.SelectedIndex = i
                Exit For
            End If
        Next

        ' Each radio pair is set from one boolean, with the second button set to its negation, so
        ' exactly one button per pair is checked.
        radioModem1.Checked = SharedState.appSerialPort.IsStandardModem
        radioModem2.Checked = Not radioModem1.Checked
        radioDialModeTone.Checked = SharedState.appSerialPort.IsToneMode
        radioDialModePulse.Checked = Not radioDialModeTone.Checked
    End Sub

    Private Sub PortSettingsForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only an OK close writes the controls back into the shared settings and saves them; any
        ' other close leaves them as they were.
        If DialogResult = System.Windows.Forms.DialogResult.OK Then
            SharedState.appSerialPort.Port = cbxPort.Text
            SharedState.appSerialPort.BaudRate = Int32.Parse(cbxBaud.Text)
            SharedState.appSerialPort.IsStandardModem = radioModem1.Checked
            SharedState.appSerialPort.IsToneMode = radioDialModeTone.Checked
            ' The settings are saved before the hash check, so an OK close saves them even when
            ' nothing changed.
            SharedState.appConfig.Save(SharedState.appSerialPort)

            If SharedState.appSerialPort.GetHashCode() <> oldHash Then
                isChanged = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the second modem type is chosen, dialing is forced to tone and pulse is disabled, so
    ''' that pair can't be selected; switching back enables pulse again. Setting radioModem2 in Load
    ''' can also raise this handler.
    ''' </summary>
    Private Sub radioModem2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioModem2.CheckedChanged
        If radioModem2.Checked Then
            radioDialModeTone.Checked = True
            radioDialModePulse.Enabled = False
        Else
            radioDialModePulse.Enabled = True
        End If
    End Sub

End Class
