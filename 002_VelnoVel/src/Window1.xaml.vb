' Runs the window that records readings from a ThinkGear EEG headset into a database and imports
' tab-separated event exports into the same store. The constructor checks the licence, lists
' remembered Bluetooth devices and serial ports as "name | port" items, and loads the appSettings
' flags that choose which EEG fields get stored. Connect attaches the headset handler and creates
' cls, the clsDAL object that Record, the handler and Disconnect all use afterwards, so Connect
' must run before Record. The headset handler updates controls through Dispatcher.Invoke and,
' while bolRec is True, inserts one row per enabled field. Each import button builds its own cls,
' reads a file row by row and inserts rows through fncInsTest before calling fncMatchData.
Imports System.Data
Imports System.Web

Imports VelnoVel.COMHelper
Imports System.Windows
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.ComponentModel
Imports System.Threading
Imports System.Reflection
Imports System.Configuration
Imports System.Globalization

Imports System.IO.Ports
Imports InTheHand.Net
Imports InTheHand.Net.Bluetooth
Imports InTheHand.Net.Sockets
Imports System.Linq

Imports VelnoVel.Licence
Imports VelnoVel.ThinkGearNET

Partial Public Class Window1

    ''' <summary>
    ''' One wrapper serves the whole window; its ThinkGearChanged handler is attached on each
    ''' Connect and removed again on Disconnect and on every failed connect.
    ''' </summary>
    Private _thinkGearWrapper1 As New ThinkGearWrapper
    ''' <summary>
    ''' Nothing until Connect or an import assigns it; each import replaces it with a new object,
    ''' and Disconnect closes whichever object was assigned last, then clears it.
    ''' </summary>
    Private cls As clsDAL
    ''' <summary>
    ''' Set True by the headset handler on each event; Salir_Click reads it to decide whether
    ''' Disconnect is needed before closing.
    ''' </summary>
    Dim bolConectado1 As Boolean
    ''' <summary>
    ''' Switched by Record and Stop and cleared by Disconnect; while True the headset handler writes
    ''' each new reading's enabled fields.
    ''' </summary>
    Dim bolRec As Boolean = False

    ''' <summary>
    ''' Delta of the last reading handled. A reading with the same Delta is ignored entirely, so if
    ''' two events both carry Delta 1200, only the first is shown and stored.
    ''' </summary>
    Dim intUltimoDato As Integer = 0
    ''' <summary>
    ''' Timestamp shared by every field row of one reading, so all rows written for a single event
    ''' carry the same time.
    ''' </summary>
    Dim hora As Date = Now()

    ''' <summary>
    ''' Keyed by the device address formatted with the invariant culture. A missing key returns
    ''' Nothing, which leaves the port part of the combo item empty, and Connect then shows the
    ''' port-not-found message.
    ''' </summary>
    Dim PuertosComm As New Hashtable
    ''' <summary>
    ''' Filled from appSettings by LoadAppSettings. The headset handler passes each value to CBool:
    ''' a key that is absent gives Nothing, which becomes False so that field is skipped, and a
    ''' value that is not boolean text throws.
    ''' </summary>
    Dim EEGData As New Hashtable

    Friend WithEvents BluetoothDeviceInfoBindingSource As New System.Windows.Forms.BindingSource()
    ''' <summary>
    ''' Set only by btnImportGafas_Click; True means the time written in StudioEventData is later
    ''' than the row's LocalTimeStamp, which decides whether the duration is added or subtracted.
    ''' </summary>
    Public valope As Boolean

    Public Sub New()
        InitializeComponent()

        Dim licenceChecker As New Licence.Licence()
        Dim hashFingerPrint As String = FingerPrintHelper.Value()
        Try
            ' The licence result arrives either as a FingerPrint whose Valid flag decides, or as
            ' an exception. Any exception falls through to the grace-day branch below rather than
            ' to the invalid-licence message.
            Dim licenceValid As Licence.FingerPrint = licenceChecker.LicenceValidator(My.Settings.LicenceHash, hashFingerPrint)
            If Not licenceValid.Valid Then
                MsgBox(licenceValid.Message, MsgBoxStyle.Critical)
                Conectar1.IsEnabled = False
            Else
                ' A valid licence resets the unlicensed-use counter, so the full grace allowance
                ' is available again after a later failure.
                My.Settings.Connection = 0
                My.Settings.Save()
            End If

            ' Stored in the shared instance so btnSettings_Click can read it back after the
            ' settings dialog closes. The exception branch skips this line.
            ConfigLicenceHelper.GetInstance().IsValidLicence = licenceValid.Valid
        Catch ex As Exception
            ' Grace counting happens at most once per calendar day. Example: TryMax 5, Connection
            ' 2, TryDate yesterday gives Connection 3 and the message "2 days more". Once
            ' Connection reaches TryMax, Connect is disabled.
            If My.Settings.Connection < My.Settings.TryMax Then

                ' Built from year, month and day only, so comparing it with TryDate counts whole
                ' days and ignores the time of the start.
                Dim currentDate As New Date(Now.Year, Now.Month, Now.Day)
                ' First failure ever: TryDate is still MinValue, so today is stored and counted.
                ' The check below then finds TryDate equal to today and adds nothing more.
                If My.Settings.TryDate.Equals(DateTime.MinValue) Then
                    My.Settings.TryDate = currentDate
                    My.Settings.Connection += 1
                    My.Settings.Save()
                End If

                ' A second start on the same day finds TryDate equal to currentDate and does not
                ' count again.
                If My.Settings.TryDate < currentDate Then
                    My.Settings.TryDate = currentDate
                    My.Settings.Connection += 1
                    My.Settings.Save()
                End If
                Dim remaining As Integer = My.Settings.TryMax - My.Settings.Connection
                MsgBox("Please check your internet connection. You can only run the program " & remaining.ToString & " days more unlicensed.", MsgBoxStyle.Information)
            Else
                MsgBox("Please check your internet connection.", MsgBoxStyle.Critical)
                Conectar1.IsEnabled = False
            End If


        End Try


        ' Argument 0 is the program path, so argument 1 is the participant name and argument 2 the
        ' project. With only one extra argument, index 2 throws, the error is shown and the window
        ' closes.
        If Environment.GetCommandLineArgs.Length > 1 Then
            Try
                txtNombre1.Text = Environment.GetCommandLineArgs(1).ToString()
                txtProyecto1.Text = Environment.GetCommandLineArgs(2).ToString()
            Catch ex As Exception
                MsgBox("Error en parametros: " & ex.Message.ToString, vbOKOnly)
                Me.Close()
            End Try
        Else
            txtNombre1.Text = ""
            txtProyecto1.Text = ""
        End If

        Dim currentVersionValues As Array = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString().Split(".")
        Me.Title = "NeuroStore - Ver " & currentVersionValues(0) & "." & currentVersionValues(1)

        Try
            ' The discovery routine is called directly here, so it finishes before the constructor
            ' goes on to list serial ports.
            If Not m_noBluetooth Then
                ' Arguments follow the DiscoveryFlags order, so only remembered devices are
                ' requested: authenticated False, remembered True, unknown False,
                ' discoverable-only False.
                Dim flags As New DiscoveryFlags(False, True, False, False)
                BackgroundDiscoverAndFill(flags)

                ' Each item becomes "device name | COM port". Connect later keeps the text after
                ' the "|", so that second part must be the port name.
                For Each btinfo In m_devices
                    Dim PuertoCOMM As String = ""
                    Dim sb As New StringBuilder()
                    sb.AppendFormat(CultureInfo.InvariantCulture, "{0}", btinfo.DeviceAddress)
                    PuertoCOMM = PuertosComm.Item(sb.ToString)
                    cboPort1.Items.Add(btinfo.DeviceName & " | " & PuertoCOMM)
                Next
            End If

            ' Serial ports are added as "X | X" so the same split in Connect works for them as for
            ' Bluetooth items.
            For Each PuertoCOMM As String In Ports.SerialPort.GetPortNames()
                Dim PuertoCOMMFriend As String = RemoveLastNoNumericCharacter(PuertoCOMM)
                cboPort1.Items.Add(PuertoCOMMFriend & " | " & PuertoCOMMFriend)
            Next PuertoCOMM
            cboPort1.SelectedIndex = 0

            LoadAppSettings()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' RefreshSection forces appSettings to be reread from disk, so values written by the settings
    ''' dialog are seen. EEGData is cleared first so removed keys do not linger.
    ''' </summary>
    Private Sub LoadAppSettings()
        ConfigurationManager.RefreshSection("appSettings")

        EEGData.Clear()

        Dim appSettings As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
        For i As Integer = 0 To appSettings.Count - 1
            EEGData.Add(appSettings.GetKey(i), appSettings.Item(i))
        Next

    End Sub

    ''' <summary>
    ''' Disconnects only if the headset handler has run at least once, then closes the window.
    ''' </summary>
    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If bolConectado1 Then
            _thinkGearWrapper1.Disconnect()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button caption holds the connection state: "Connect" starts a session and "Disconnect"
    ''' ends it. Any other caption matches no case and nothing happens.
    ''' </summary>
    Private Sub Conectar1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Conectar1.Click
        Try

            Select Case Conectar1.Content
                Case "Connect"
                    ' The handler is attached before Connect so no early event is missed; every
                    ' path that fails detaches it again so handlers never pile up on retries.
                    AddHandler _thinkGearWrapper1.ThinkGearChanged, AddressOf _thinkGearWrapper_ThinkGearChanged1
                    Dim puerto As String
                    ' Takes the part after "|"; "Headset | COM5" gives "COM5". An item with an
                    ' empty port part gives "", which leads to the port-not-found message below.
                    puerto = (cboPort1.SelectedItem.ToString.Split("|".ToCharArray())(1).Trim)

                    If Not puerto = "" Then
                        ' 57600 is the baud rate passed to the wrapper; a False result leaves the
                        ' caption at "Connect".
                        If _thinkGearWrapper1.Connect(puerto, 57600, True) = False Then
                            Dim MyS As New System.IO.Ports.SerialPort
                            MyS.PortName = cboPort1.SelectedItem.ToString.Split("|".ToCharArray())(1).Trim
                            MyS.Close()
                            RemoveHandler _thinkGearWrapper1.ThinkGearChanged, AddressOf _thinkGearWrapper_ThinkGearChanged1
                            MessageBox.Show("Could not connect to headset, Please turn off, and turn on and try again", "DordaTro - NeuroStore", MessageBoxButton.OK, MessageBoxImage.Exclamation)
                        Else
                            Conectar1.Content = "Disconnect"
                            If Not btnRec.IsEnabled Then
                                btnRec.IsEnabled = True
                            End If

                            ' Database settings are read only after the headset connects, and the
                            ' new clsDAL is what Record and the headset handler write through.
                            Dim cfg As New clsConfiguraciones
                            cfg.ConfigType = Convert.ToInt32(ConfigType.ConnectionString)

                            cls = New clsDAL(cfg.GetValue("DBServer", GetType(String)), cfg.GetValue("DBName", GetType(String)), cfg.GetValue("DBUser", GetType(String)), cfg.GetValue("DBPassword", GetType(String)))

                            ' Settings stays disabled for the whole session and is re-enabled only
                            ' by Disconnect.
                            If btnSettings.IsEnabled Then
                                btnSettings.IsEnabled = False
                            End If
                        End If
                    Else
                        RemoveHandler _thinkGearWrapper1.ThinkGearChanged, AddressOf _thinkGearWrapper_ThinkGearChanged1
                        MessageBox.Show("Could not connect because not find the COMM Port, Please remove and add the Device", "DordaTro - NeuroStore", MessageBoxButton.OK, MessageBoxImage.Error)
                    End If
                Case "Disconnect"
                    ' Ends the session: gauges return to 0, the text box is cleared, recording
                    ' stops, Record is disabled, the handler is detached and the database object
                    ' is closed and dropped.
                    _thinkGearWrapper1.Disconnect()

                    Dim MyS As New System.IO.Ports.SerialPort
                    MyS.PortName = cboPort1.SelectedItem.ToString.Split("|".ToCharArray())(1).Trim
                    MyS.Close()
                    Conectar1.Content = "Connect"

                    dbMeditacion1.Dispatcher.Invoke(New updateMeditacion1(AddressOf ActualizaMeditacion1), 0)
                    dbAtencion1.Dispatcher.Invoke(New updateAtencion1(AddressOf ActualizaAtencion1), 0)
                    TextBox1.Text = ""
                    bolRec = False
                    btnRec.Content = "Record"
                    btnRec.IsEnabled = False
                    RemoveHandler _thinkGearWrapper1.ThinkGearChanged, AddressOf _thinkGearWrapper_ThinkGearChanged1

                    btnSettings.IsEnabled = True

                    ' Closes the object last assigned to cls, which is the import's object if an
                    ' import ran after Connect.
                    cls.fncCloseConnection()
                    cls = Nothing
            End Select

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per headset update. Controls are changed only through Dispatcher.Invoke, which
    ''' runs the update on the window's thread. While recording, one fncInsTest call is made per
    ''' enabled field; with Delta, Attention and Meditation set to true, each new reading writes
    ''' three rows.
    ''' </summary>
    Private Sub _thinkGearWrapper_ThinkGearChanged1(ByVal sender As Object, ByVal e As ThinkGearChangedEventArgs)
        ' Taken before the duplicate test, so hora always holds the time of the latest event,
        ' whether it was stored or not.
        hora = Now()
        bolConectado1 = True

        If intUltimoDato <> e.ThinkGearState.Delta Then

            intUltimoDato = e.ThinkGearState.Delta
            'Mostrar registro
            TextBox1.Dispatcher.Invoke(New updateTextbox1(AddressOf ActualizaTexto1), e.ThinkGearState.ToString)

            Dim MeditacionSend As Integer = Convert.ToInt32(e.ThinkGearState.Meditation)
            dbMeditacion1.Dispatcher.Invoke(New updateMeditacion1(AddressOf ActualizaMeditacion1), MeditacionSend)
            Dim AttentionSend As Integer = Convert.ToInt32(e.ThinkGearState.Attention)
            dbAtencion1.Dispatcher.Invoke(New updateAtencion1(AddressOf ActualizaAtencion1), AttentionSend)
            ' PoorSignal drives the connection bar through ActualizaPb1, which turns it into a
            ' quality percentage.
            PbConectado1.Dispatcher.Invoke(New updatePb1(AddressOf ActualizaPb1), Convert.ToInt32(e.ThinkGearState.PoorSignal))


            If bolRec = True And bolConectado1 = True Then

                ' Each field is written only if its appSettings flag is true; the order of these
                ' checks is the order rows are inserted.
                If CBool(EEGData.Item("Delta")) Then
                    ' Arguments are time, field name and value; the four Nothing values fill the
                    ' places where the imports pass event data, test or project name, participant
                    ' name and import time.
                    cls.fncInsTest(hora, "Delta", e.ThinkGearState.Delta, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Alpha1")) Then
                    cls.fncInsTest(hora, "Alpha1", e.ThinkGearState.Alpha1, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Alpha2")) Then
                    cls.fncInsTest(hora, "Alpha2", e.ThinkGearState.Alpha2, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Attention")) Then
                    cls.fncInsTest(hora, "Attention", e.ThinkGearState.Attention, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Beta1")) Then
                    cls.fncInsTest(hora, "Beta1", e.ThinkGearState.Beta1, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Beta2")) Then
                    cls.fncInsTest(hora, "Beta2", e.ThinkGearState.Beta2, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("BlinkStrength")) Then
                    cls.fncInsTest(hora, "BlinkStrength", e.ThinkGearState.BlinkStrength, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Gamma1")) Then
                    cls.fncInsTest(hora, "Gamma1", e.ThinkGearState.Gamma1, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Gamma2")) Then
                    cls.fncInsTest(hora, "Gamma2", e.ThinkGearState.Gamma2, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Meditation")) Then
                    cls.fncInsTest(hora, "Meditation", e.ThinkGearState.Meditation, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("PoorSignal")) Then
                    cls.fncInsTest(hora, "PoorSignal", e.ThinkGearState.PoorSignal, Nothing, Nothing, Nothing, Nothing)
                End If

                If CBool(EEGData.Item("Theta")) Then
                    cls.fncInsTest(hora, "Theta", e.ThinkGearState.Theta, Nothing, Nothing, Nothing, Nothing)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires ID, name and project. The form values are copied into cls and fncInsUsuario runs on
    ''' every click, Stop included; the caption and bolRec switch only when it returns True. cls
    ''' comes from Connect, since Record is enabled only after a successful connect.
    ''' </summary>
    Private Sub btnRec_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnRec.Click
        If txtID1.Text <> "" And txtNombre1.Text <> "" And txtProyecto1.Text <> "" Then

            If Not btnRec.IsEnabled Then
                btnRec.IsEnabled = True
            End If
            cls.Proyecto.Nombre = txtProyecto1.Text

            cls.Usuario.strNombre = txtNombre1.Text
            cls.Usuario.Ciudad = txtCity.Text
            cls.Usuario.Tobii = txtTobii.Text
            cls.Usuario.intEdad = txtAge1.Text
            ' Gender is stored as 1 when Male is checked and 2 otherwise, including when neither
            ' button is checked.
            If rbMale.IsChecked = True Then
                cls.Usuario.intGenero = 1
            Else
                cls.Usuario.intGenero = 2
            End If
            cls.Usuario.ID = txtID1.Text

            If cls.fncInsUsuario Then
                Select Case btnRec.Content
                    Case "Record"
                        btnRec.Content = "Stop"
                        bolRec = True
                        TextBox1.Focus()
                    Case "Stop"
                        btnRec.Content = "Record"
                        bolRec = False
                        TextBox1.Focus()
                End Select
            End If
        Else
            MsgBox("Some fields are in blank, fill and retry !!!!", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Imports a tab-separated export: the header row fixes the column positions, then each data
    ''' row that passes the filter is inserted through fncInsTest, and fncMatchData(1) runs once
    ''' after the last row. fncdelinout is called before reading and again if anything throws.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnImport.Click
        Try

            ' Each index stays 0 when its header is not found, so a missing column is read from
            ' the first column instead.
            Dim ColRecordingDate, ColLocalTimeStamp, ColParticipantName, ColRecordingTimestamp, ColStudioEvent, ColStudioEventData As Integer
            Dim ColExternalEventIndex, ColStudioTestName, ColStudioProjectName As Integer


            If txtID1.Text <> "" And txtNombre1.Text <> "" And txtProyecto1.Text <> "" Then
                If Not btnRec.IsEnabled Then
                    btnRec.IsEnabled = True
                End If

                ConfigurationManager.RefreshSection("appSettings")
                Dim cfg As New clsConfiguraciones
                cfg.ConfigType = Convert.ToInt32(ConfigType.ConnectionString)

                ' This import builds its own clsDAL from freshly reread settings, so it works
                ' without a headset connection and replaces any cls that Connect created.
                cls = New clsDAL(cfg.GetValue("DBServer", GetType(String)), cfg.GetValue("DBName", GetType(String)), cfg.GetValue("DBUser", GetType(String)), cfg.GetValue("DBPassword", GetType(String)))
                cls.Proyecto.Nombre = txtProyecto1.Text
                cls.Usuario.strNombre = txtNombre1.Text
                cls.Usuario.Ciudad = txtCity.Text
                cls.Usuario.Tobii = txtTobii.Text
                cls.Usuario.intEdad = txtAge1.Text
                If rbMale.IsChecked = True Then
                    cls.Usuario.intGenero = 1
                Else
                    cls.Usuario.intGenero = 2
                End If
                cls.Usuario.ID = txtID1.Text

                If cls.fncInsUsuario Then
                    Dim ofd As New Microsoft.Win32.OpenFileDialog
                    ofd.FileName = ""
                    ofd.DefaultExt = ".txt"
                    ofd.Filter = "Text documents (.tsv)|*.tsv"

                    Dim result? As Boolean = ofd.ShowDialog()
                    If (result = True) Then
                        Dim strArchivo As String = ofd.FileName
                        Dim csvFields() As String

                        Dim bolPrimerRenglon As Boolean = False
                        Dim intRow As Integer = 0
                        Dim strOldDate As String = ""
                        Dim strDelimiters As String = vbTab

                        Dim NowImport As Date = Now()

                        Dim headers() As String
                        ReDim headers(0)

                        cls.fncdelinout()
                        ' Fields are split on tabs only; intRow 0 is the header row, and every
                        ' later row is data.
                        Using csvReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strArchivo)
                            csvReader.SetDelimiters(New String() {strDelimiters})

                            While Not csvReader.EndOfData
                                csvFields = csvReader.ReadFields()
                                Select Case intRow
                                    Case 0
                                        ReDim headers(csvFields.Count - 1 + 1)

                                        For i As Integer = 0 To csvFields.Count - 1 Step 1 'Recorre las columnas
                                            headers(i) = csvFields(i)
                                            Select Case headers(i)
                                                ' Both header spellings map to the same
                                                ' RecordingDate column.
                                                Case "?RecordingDate"
                                                    ColRecordingDate = i
                                                Case "RecordingDate"
                                                    ColRecordingDate = i
                                                Case "LocalTimeStamp"
                                                    ColLocalTimeStamp = i
                                                Case "ParticipantName"
                                                    ColParticipantName = i
                                                Case "StudioProjectName"
                                                    ColStudioProjectName = i
                                                Case "RecordingTimestamp"
                                                    ColRecordingTimestamp = i
                                                Case "StudioEvent"
                                                    ColStudioEvent = i
                                                Case "StudioEventData"
                                                    ColStudioEventData = i
                                                Case "ExternalEventIndex"
                                                    ColExternalEventIndex = i
                                                Case "StudioTestName"
                                                    ColStudioTestName = i
                                            End Select
                                        Next i
                                    Case Is > 0

                                        ' Skips "Instruction Element" rows, rows with any required
                                        ' field empty and rows whose RecordingTimestamp is not
                                        ' numeric. And evaluates every operand, so a row shorter
                                        ' than the highest column index throws and ends the whole
                                        ' import through the Catch.
                                        If csvFields(ColStudioEventData) <> "Instruction Element" And csvFields(ColRecordingDate) <> "" And _
                                        csvFields(ColLocalTimeStamp) <> "" And csvFields(ColStudioEvent) <> "" And _
                                        IsNumeric(csvFields(ColRecordingTimestamp)) And csvFields(ColStudioTestName) <> "" And csvFields(ColParticipantName) <> "" Then

                                            ' The record time joins RecordingDate and
                                            ' LocalTimeStamp with a space and parses them with
                                            ' CDate under the current culture, for example a date
                                            ' followed by "10:15:30"; the timestamp is stored as a
                                            ' Double.
                                            cls.fncInsTest(CDate(csvFields(ColRecordingDate).Trim() & " " & csvFields(ColLocalTimeStamp).Trim()), csvFields(ColStudioEvent).Trim, CDbl(csvFields(ColRecordingTimestamp).Trim), _
                                                           csvFields(ColStudioEventData).Trim, csvFields(ColStudioTestName).Trim(), csvFields(ColParticipantName).Trim(), NowImport)

                                        End If

                                End Select

                                intRow += 1
                            End While

                            ' Runs once, after all rows are inserted; the other import passes 0
                            ' instead of 1.
                            cls.fncMatchData(1)

                            MsgBox(String.Format("Importado {0}", strArchivo), vbInformation)
                        End Using
                    End If

                End If

            Else
                MsgBox("Some fields are in blank, fill and retry !!!!", MsgBoxStyle.Critical)
            End If
        Catch exp As Exception
            ' cls may still be Nothing if the exception came before it was built, hence the check.
            If cls IsNot Nothing Then cls.fncdelinout()
            MsgBox(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is modal, so appSettings are reloaded only after it closes, and Connect is
    ''' re-enabled or disabled from the licence flag held in the shared instance.
    ''' </summary>
    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnSettings.Click
        Dim settings As New frmSettings
        settings.ShowDialog()

        LoadAppSettings()

        Conectar1.IsEnabled = ConfigLicenceHelper.GetInstance().IsValidLicence
    End Sub

#Region "Conexion 1"

    ''' <summary>
    ''' These Actualiza methods are the targets of Dispatcher.Invoke and run on the window's thread.
    ''' </summary>
    Sub ActualizaTexto1(ByVal str As String)
        TextBox1.Text = str
    End Sub

    Sub ActualizaMeditacion1(ByVal val As Integer)
        dbMeditacion1.Value = val
    End Sub

    Sub ActualizaAtencion1(ByVal val As Integer)
        dbAtencion1.Value = val
    End Sub

    Sub ActualizaPb1(ByVal Val As Integer)
        ' Maps signal quality inversely: PoorSignal 0 gives 100, 50 gives 75 and 200 gives 0.
        PbConectado1.Value = 100 - (Val / 2)
    End Sub

    Sub ActualizaGraph1(ByVal Val As Integer)

    End Sub

#End Region

#Region "delegates for box"

    ''' <summary>
    ''' Each delegate takes one Integer or String so Dispatcher.Invoke can pass the value straight
    ''' to the matching Actualiza method.
    ''' </summary>
    Public Delegate Sub updateMeditacion1(ByVal x As Integer)
    Public Delegate Sub updateMeditacion2(ByVal x As Integer)
    Public Delegate Sub updateMeditacion3(ByVal x As Integer)
    Public Delegate Sub updateAtencion1(ByVal x As Integer)
    Public Delegate Sub updateAtencion2(ByVal x As Integer)
    Public Delegate Sub updateAtencion3(ByVal x As Integer)
    Public Delegate Sub updatePb1(ByVal x As Integer)
    Public Delegate Sub updatePb2(ByVal x As Integer)
    Public Delegate Sub updatePb3(ByVal x As Integer)
    Public Delegate Sub updateGraph1(ByVal x As Integer)
    Public Delegate Sub updateGraph2(ByVal x As Integer)

    Public Delegate Sub updateTextbox1(ByVal str As String)
    Public Delegate Sub updateTextbox2(ByVal str As String)
    Public Delegate Sub updateTextbox3(ByVal str As String)


#End Region

    ''' <summary>
    ''' Result of the last discovery; read and written only under m_lock.
    ''' </summary>
    Private m_devices As BluetoothDeviceInfo()
    Private m_lock As New Object()
    ''' <summary>
    ''' Constant False, so the Bluetooth branch always runs and the Beep branch is never taken.
    ''' </summary>
    Private Const m_noBluetooth As Boolean = False

    ''' <summary>
    ''' The parameter is typed Object and cast back to DiscoveryFlags; Nothing leaves the default
    ''' all-False flags. Found devices are stored under the lock and then passed on by FillDevices.
    ''' </summary>
    Private Sub BackgroundDiscoverAndFill(ByVal flags As Object)
        Dim code As DiscoveryFlags

        If flags IsNot Nothing Then
            code = DirectCast(flags, DiscoveryFlags)
        End If

        If m_noBluetooth Then
            Beep()
        Else
            Dim cli As New BluetoothClient()

            ' Asks for at most 255 devices, filtered by the four flags.
            Dim devices As BluetoothDeviceInfo() = cli.DiscoverDevices(255, code.m_authenticated, code.m_remembered, code.m_unknown, code.m_discoOnly)
            SyncLock m_lock
                m_devices = devices
            End SyncLock
            FillDevices()
        End If
    End Sub

    ''' <summary>
    ''' Copies the array reference under the lock and hands it to AppendLocalDeviceInfo; its return
    ''' value is not used.
    ''' </summary>
    Private Sub FillDevices()
        Dim local As BluetoothDeviceInfo()
        local = Nothing
        SyncLock m_lock
            ' This is needed as copying the reference is not thread-safe.
            local = m_devices
        End SyncLock
        AppendLocalDeviceInfo(local)
    End Sub

    ''' <summary>
    ''' Checks only that a primary radio exists. If none does, any answer except No closes the
    ''' window; the array is returned unchanged either way.
    ''' </summary>
    Private Function AppendLocalDeviceInfo(ByVal devices As BluetoothDeviceInfo()) As BluetoothDeviceInfo()

        Dim radio As BluetoothRadio = BluetoothRadio.PrimaryRadio
        If radio Is Nothing Then
            Dim btAnswer = MsgBox("There is no Bluetooth hardware, or it uses unsupported software. Quit?", _
                                        MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "DordaTro NeuroStore")
            If btAnswer <> MsgBoxResult.No Then
                Me.Close()
            End If
        End If
        Return devices
    End Function

    Private Function GetSelectedDeviceInfo() As BluetoothDeviceInfo
        Dim di As BluetoothDeviceInfo = CType(Me.cboPort1.SelectedItem, BluetoothDeviceInfo)
        If di Is Nothing Then
            MsgBox("No Device selected.")
        End If
        Return di
    End Function

    ''' <summary>
    ''' Read-only flags set once by the constructor and passed to DiscoverDevices in the order
    ''' authenticated, remembered, unknown, discoverable-only.
    ''' </summary>
    Public Structure DiscoveryFlags
        Friend ReadOnly m_authenticated As Boolean
        Friend ReadOnly m_remembered As Boolean
        Friend ReadOnly m_unknown As Boolean
        Friend ReadOnly m_discoOnly As Boolean

        Public Sub New(ByVal authenticated As Boolean, ByVal remembered As Boolean, ByVal unknown As Boolean, ByVal discoverableOnly As Boolean)

            m_authenticated = authenticated
            m_remembered = remembered
            m_unknown = unknown
            m_discoOnly = discoverableOnly
        End Sub
    End Structure

    ''' <summary>
    ''' Second import variant: only In and Out rows are inserted, each with its time shifted by a
    ''' duration taken from the last In row that carries a time. Two consecutive rows with the same
    ''' event, such as In then In, stop the import with a message and fncdelinout, skipping
    ''' fncMatchData. A full run ends with fncMatchData(0).
    ''' </summary>
    Private Sub btnImportGafas_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnImportGafas.Click
        ''Pasaje del S4 ANT de excel a tsv
        ''?RecordingDate RecordingDate LocalTimeStamp ParticipantName RecordingTimestamp StudioEvent StudioEventData ExternalEventIndex StudioTestName StudioProjectName
        Dim duration As String = "00:00:00"
        ' Holds the shifted time of the last In or Out row; the duplicate message shows it.
        Dim timeOffset As TimeSpan
        Try


            Dim ColRecordingDate, ColLocalTimeStamp, ColParticipantName, ColRecordingTimestamp, ColStudioEvent, ColStudioEventData As Integer
            Dim ColExternalEventIndex, ColStudioTestName, ColStudioProjectName As Integer

            If txtID1.Text <> "" And txtNombre1.Text <> "" And txtProyecto1.Text <> "" Then
                If Not btnRec.IsEnabled Then
                    btnRec.IsEnabled = True
                End If

                ConfigurationManager.RefreshSection("appSettings")
                Dim cfg As New clsConfiguraciones
                cfg.ConfigType = Convert.ToInt32(ConfigType.ConnectionString)

                cls = New clsDAL(cfg.GetValue("DBServer", GetType(String)), cfg.GetValue("DBName", GetType(String)), cfg.GetValue("DBUser", GetType(String)), cfg.GetValue("DBPassword", GetType(String)))
                cls.Proyecto.Nombre = txtProyecto1.Text
                cls.Usuario.strNombre = txtNombre1.Text
                cls.Usuario.Ciudad = txtCity.Text
                cls.Usuario.Tobii = txtTobii.Text
                cls.Usuario.intEdad = txtAge1.Text
                If rbMale.IsChecked = True Then
                    cls.Usuario.intGenero = 1
                Else
                    cls.Usuario.intGenero = 2
                End If
                cls.Usuario.ID = txtID1.Text

                If cls.fncInsUsuario Then
                    Dim ofd As New Microsoft.Win32.OpenFileDialog
                    ofd.FileName = ""
                    ofd.DefaultExt = ".txt"
                    ofd.Filter = "Text documents (.tsv)|*.tsv"

                    Dim result? As Boolean = ofd.ShowDialog()
                    If (result = True) Then
                        Dim strArchivo As String = ofd.FileName
                        Dim csvFields() As String

                        Dim bolPrimerRenglon As Boolean = False
                        Dim intRow As Integer = 0
                        Dim strOldDate As String = ""
                        Dim strDelimiters As String = vbTab

                        ' Despite its name, holds the event name of the last In or Out row. It
                        ' starts as Nothing, so the first such row never counts as a duplicate.
                        Dim RecordingDateValue As String
                        ' Stays "NA" until the first In row; after that it is event data, "$" and
                        ' LocalTimeStamp, for example "10:15:00$10:15:30", and each Out row reuses
                        ' the value of the In before it.
                        Dim VarAuxiliar As String = "NA"
                        Dim NowImport As Date = Now()

                        Dim headers() As String
                        ReDim headers(0)

                        cls.fncdelinout()
                        Using csvReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strArchivo)
                            csvReader.SetDelimiters(New String() {strDelimiters})

                            While Not csvReader.EndOfData
                                csvFields = csvReader.ReadFields()
                                Select Case intRow
                                    Case 0
                                        ReDim headers(csvFields.Count - 1 + 1)

                                        For i As Integer = 0 To csvFields.Count - 1 Step 1 'Recorre las columnas
                                            headers(i) = csvFields(i)
                                            Select Case headers(i)
                                                Case "?RecordingDate"
                                                    ColRecordingDate = i
                                                ' Accepts the header with or without a trailing
                                                ' space.
                                                Case "RecordingDate ", "RecordingDate"
                                                    ColRecordingDate = i
                                                Case "LocalTimeStamp"
                                                    ColLocalTimeStamp = i
                                                Case "ParticipantName"
                                                    ColParticipantName = i
                                                Case "StudioProjectName"
                                                    ColStudioProjectName = i
                                                Case "RecordingTimestamp"
                                                    ColRecordingTimestamp = i
                                                Case "StudioEvent"
                                                    ColStudioEvent = i
                                                Case "StudioEventData"
                                                    ColStudioEventData = i
                                                Case "ExternalEventIndex"
                                                    ColExternalEventIndex = i
                                                Case "StudioTestName"
                                                    ColStudioTestName = i
                                            End Select
                                        Next i
                                    Case Is > 0

                                        ' Unlike btnImport_Click, this filter keeps "Instruction
                                        ' Element" rows; they are inserted only if their event is
                                        ' In or Out.
                                        If csvFields(ColRecordingDate) <> "" And _
                                       csvFields(ColLocalTimeStamp) <> "" And csvFields(ColStudioEvent) <> "" And _
                                       IsNumeric(csvFields(ColRecordingTimestamp)) And csvFields(ColStudioTestName) <> "" And csvFields(ColParticipantName) <> "" Then

                                            ' Only In rows update VarAuxiliar and the duration;
                                            ' Out rows reuse what the last In row left.
                                            If csvFields(ColStudioEvent) = "In" Then
                                                VarAuxiliar = csvFields(ColStudioEventData) & "$" & csvFields(ColLocalTimeStamp)
                                                ' Mid gives "" past the end, so event data of one
                                                ' or two digits, such as "7" or "12", is no time.
                                                If IsNumeric(Microsoft.VisualBasic.Left(csvFields(ColStudioEventData), 2)) AndAlso Mid(csvFields(ColStudioEventData), 3, 1) = ":" Then 'Or LLEVA DOS PUNTOS
                                                    ' Duration is the absolute gap between the row's
                                                    ' local time and the time written in
                                                    ' StudioEventData. For example, 10:15:30 and
                                                    ' 10:15:00 give "00:00:30" with valope False, and
                                                    ' the reverse order gives the same duration with
                                                    ' valope True. Equal times match neither branch, so
                                                    ' the previous duration, at first 00:00:00, is kept.
                                                    If TimeValue(csvFields(ColLocalTimeStamp)) > TimeValue(csvFields(ColStudioEventData)) Then
                                                        duration = (TimeValue(csvFields(ColLocalTimeStamp)) - TimeValue(csvFields(ColStudioEventData))).ToString
                                                        valope = False
                                                    ElseIf TimeValue(csvFields(ColStudioEventData)) > TimeValue(csvFields(ColLocalTimeStamp)) Then
                                                        duration = (TimeValue(csvFields(ColStudioEventData)) - TimeValue(csvFields(ColLocalTimeStamp))).ToString
                                                        valope = True
                                                    End If
                                                End If
                                            End If

                                            ' Rows with any other event pass the filter but are
                                            ' not inserted.
                                            If csvFields(ColStudioEvent) = "In" Or csvFields(ColStudioEvent) = "Out" Then

                                                ' Exit Sub leaves the Using block, so the parser is
                                                ' still disposed, but neither fncMatchData nor the
                                                ' success message runs.
                                                If RecordingDateValue = csvFields(ColStudioEvent) Then
                                                    MsgBox("Double  -" & RecordingDateValue.ToString & "-  " & csvFields(ColRecordingDate).ToString & _
                                                           " - " & timeOffset.ToString & " - " & csvFields(ColStudioEvent).ToString _
                                                           & " - " & VarAuxiliar.ToString & " - " & csvFields(ColParticipantName).ToString, MsgBoxStyle.Critical)
                                                    cls.fncdelinout()
                                                    Exit Sub
                                                Else
                                                    RecordingDateValue = csvFields(ColStudioEvent)
                                                End If

                                                ' Each In or Out row is stamped with its
                                                ' LocalTimeStamp moved by duration towards the
                                                ' event-data time. For example, if LocalTimeStamp is
                                                ' 10:15:30 and duration is 00:00:30, timeOffset is
                                                ' 10:15:00, or 10:16:00 when valope is True, and that
                                                ' time is joined to RecordingDate.
                                                timeOffset = TimeValue(csvFields(ColLocalTimeStamp)) - TimeValue(duration)
                                                ' The True case adds the two times of day, so the
                                                ' shifted time moves later rather than earlier.
                                                If valope Then timeOffset = TimeValue(csvFields(ColLocalTimeStamp)).TimeOfDay + TimeValue(duration).TimeOfDay
                                                ' Passes VarAuxiliar as event data and
                                                ' StudioProjectName in the place where
                                                ' btnImport_Click passes StudioTestName.
                                                cls.fncInsTest(CDate(csvFields(ColRecordingDate) & " " & timeOffset.ToString()), csvFields(ColStudioEvent), CDbl(csvFields(ColRecordingTimestamp)), _
                                                               VarAuxiliar, csvFields(ColStudioProjectName), csvFields(ColParticipantName), NowImport)
                                            End If

                                        End If

                                End Select

                                intRow += 1
                            End While

                            ' Called only after every row is read without a duplicate or
                            ' exception.
                            cls.fncMatchData(0)

                            MsgBox(String.Format("Importado {0}", strArchivo), vbInformation)
                        End Using
                    End If

                End If

            Else
                MsgBox("Some fields are in blank, fill and retry !!!!", MsgBoxStyle.Critical)
            End If
        Catch exp As Exception
            ' Runs whether or not any rows were inserted before the failure.
            If cls IsNot Nothing Then cls.fncdelinout()
            MsgBox(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the window directly; unlike Salir_Click it does not call Disconnect on the headset.
    ''' </summary>
    Private Sub Salir_Click_1(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Salir.Click
        Me.Close()
    End Sub

End Class
