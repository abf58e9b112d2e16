Partial Public Class frmSettings
    Inherits Window

    ''' <summary>
    ''' Holds every appSettings key and value, copied once in the constructor. The checkboxes and
    ''' database text boxes are filled from it. Saving does not write back into this table.
    ''' </summary>
    Private EEGData As New Collections.Hashtable
    ''' <summary>
    ''' Store that the save handler writes to and the database buttons read from. The backup,
    ''' restore, delete and script buttons build their connections from values read here, not from
    ''' the text boxes, so edits to txt1 to txt4 take effect there only after Save.
    ''' </summary>
    Private Configuraciones As New clsConfiguraciones
    ''' <summary>
    ''' Data-access object for the latest database action. Each database button replaces it with a
    ''' new instance and closes its connection when the action ends.
    ''' </summary>
    Private cls As clsDAL

    Public Sub New()
        InitializeComponent()
        ' Loads the appSettings snapshot, sets the licence controls from the current licence
        ' state, then fills the checkboxes and connection fields from that snapshot.
        Me.Title = "Settings"

        Dim s As Collections.Specialized.NameValueCollection

        ' Drops the cached appSettings section so the next read comes from the configuration file,
        ' so values written since the section was first loaded are picked up.
        Configuration.ConfigurationManager.RefreshSection("appSettings")
        s = Configuration.ConfigurationManager.AppSettings
        ' Copies by index: GetKey(count) and Item(count) give the key and value at the same
        ' position. With three settings, count runs 0, 1, 2.
        For count As Integer = 0 To s.Count - 1
            EEGData.Add(s.GetKey(count), s.Item(count))
        Next
        ' Register and Trial are enabled only when there is no valid licence, and Release only
        ' when there is one. The key box can be edited only while unlicensed.
        If ConfigLicenceHelper.GetInstance.IsValidLicence Then
            btnRegister.IsEnabled = False
            btnRelease.IsEnabled = True
            btnTrial.IsEnabled = False
            txtLicenceKey.IsEnabled = False
            ' Shows the stored key only if a hash was saved. The hash is decrypted with the saved
            ' password to give back the text that was registered.
            If Not String.IsNullOrEmpty(My.Settings.LicenceHash) Then
                txtLicenceKey.Text = EncryptDecryptHelper.Decrypt(My.Settings.LicenceHash, My.Settings.Password)
            End If
        Else
            btnRegister.IsEnabled = True
            btnRelease.IsEnabled = False
            btnTrial.IsEnabled = True
            txtLicenceKey.IsEnabled = True
        End If

        ' Each checkbox from c1 to c50 is tied to one fixed key, and the same pairs are used in
        ' btnSave_Click. A missing key gives Nothing, which CBool reads as False. A stored value
        ' of "True" or "1" checks the box, and a string that is not a boolean or a number throws.
        ' These lines only ever check a box; a False value leaves it as it was created.
        If CBool(EEGData.Item("Delta")) Then c1.IsChecked = True
        If CBool(EEGData.Item("Alpha1")) Then c2.IsChecked = True
        If CBool(EEGData.Item("Alpha2")) Then c3.IsChecked = True
        If CBool(EEGData.Item("Beta1")) Then c4.IsChecked = True
        If CBool(EEGData.Item("Beta2")) Then c5.IsChecked = True
        If CBool(EEGData.Item("Gamma1")) Then c6.IsChecked = True
        If CBool(EEGData.Item("Gamma2")) Then c7.IsChecked = True
        If CBool(EEGData.Item("Theta")) Then c8.IsChecked = True
        If CBool(EEGData.Item("PoorSignal")) Then c9.IsChecked = True
        If CBool(EEGData.Item("BlinkStrength")) Then c10.IsChecked = True
        If CBool(EEGData.Item("Attention")) Then c11.IsChecked = True
        If CBool(EEGData.Item("Meditation")) Then c12.IsChecked = True
        If CBool(EEGData.Item("GazePointXLeft")) Then c13.IsChecked = True
        If CBool(EEGData.Item("GazePointYLeft")) Then c14.IsChecked = True
        If CBool(EEGData.Item("CamXLeft")) Then c15.IsChecked = True
        If CBool(EEGData.Item("CamYLeft")) Then c16.IsChecked = True
        If CBool(EEGData.Item("DistanceLeft")) Then c17.IsChecked = True
        If CBool(EEGData.Item("PupilLeft")) Then c18.IsChecked = True
        If CBool(EEGData.Item("ValidityLeft")) Then c19.IsChecked = True
        If CBool(EEGData.Item("GazePointXRight")) Then c20.IsChecked = True
        If CBool(EEGData.Item("GazePointYRight")) Then c21.IsChecked = True
        If CBool(EEGData.Item("CamXRight")) Then c22.IsChecked = True
        If CBool(EEGData.Item("CamYRight")) Then c23.IsChecked = True
        If CBool(EEGData.Item("DistanceRight")) Then c24.IsChecked = True
        If CBool(EEGData.Item("PupilRight")) Then c25.IsChecked = True
        If CBool(EEGData.Item("ValidityRight")) Then c26.IsChecked = True
        If CBool(EEGData.Item("FixationIndex")) Then c27.IsChecked = True
        If CBool(EEGData.Item("GazePointX")) Then c28.IsChecked = True
        If CBool(EEGData.Item("GazePointY")) Then c29.IsChecked = True
        If CBool(EEGData.Item("Event")) Then c30.IsChecked = True
        If CBool(EEGData.Item("EventKey")) Then c31.IsChecked = True
        If CBool(EEGData.Item("Data1")) Then c32.IsChecked = True
        If CBool(EEGData.Item("Data2")) Then c33.IsChecked = True
        If CBool(EEGData.Item("Descriptor")) Then c34.IsChecked = True
        If CBool(EEGData.Item("StimuliName")) Then c35.IsChecked = True
        If CBool(EEGData.Item("StimuliID")) Then c36.IsChecked = True
        If CBool(EEGData.Item("MediaWidth")) Then c37.IsChecked = True
        If CBool(EEGData.Item("MediaHeight")) Then c38.IsChecked = True
        If CBool(EEGData.Item("MediaPosX")) Then c39.IsChecked = True
        If CBool(EEGData.Item("MediaPosY")) Then c40.IsChecked = True
        If CBool(EEGData.Item("MappedFixationPointX")) Then c41.IsChecked = True
        If CBool(EEGData.Item("MappedFixationPointY")) Then c42.IsChecked = True
        If CBool(EEGData.Item("FixationDuration")) Then c43.IsChecked = True
        If CBool(EEGData.Item("AoiIds")) Then c44.IsChecked = True
        If CBool(EEGData.Item("AoiNames")) Then c45.IsChecked = True
        If CBool(EEGData.Item("WebGroupImage")) Then c46.IsChecked = True
        If CBool(EEGData.Item("MappedGazeDataPointX")) Then c47.IsChecked = True
        If CBool(EEGData.Item("MappedGazeDataPointY")) Then c48.IsChecked = True
        If CBool(EEGData.Item("MicroSecondTimestamp")) Then c49.IsChecked = True
        If CBool(EEGData.Item("AbsoluteMicroSecondTimestamp")) Then c50.IsChecked = True

        ' The connection fields come straight from the snapshot. The password goes into a password
        ' box, so it is shown masked.
        txt1.Text = CStr(EEGData.Item("DBServer"))
        txt2.Text = CStr(EEGData.Item("DBName"))
        txt3.Text = CStr(EEGData.Item("DBUser"))
        txt4.Password = CStr(EEGData.Item("DBPassword"))

    End Sub

    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs) Handles btnSave.Click
        Try
            ' The config type is set before any SetValue call, so every value below goes to the
            ' user-level target.
            Configuraciones.ConfigType = Convert.ToInt32(Config.User)
            ' IsChecked is converted with CStr, so a checked box is stored as "True" and an
            ' unchecked one as "False". The constructor's CBool reads these back.
            Configuraciones.SetValue("Delta", CStr(c1.IsChecked))
            Configuraciones.SetValue("Alpha1", CStr(c2.IsChecked))
            Configuraciones.SetValue("Alpha2", CStr(c3.IsChecked))
            Configuraciones.SetValue("Beta1", CStr(c4.IsChecked))
            Configuraciones.SetValue("Beta2", CStr(c5.IsChecked))
            Configuraciones.SetValue("Gamma1", CStr(c6.IsChecked))
            Configuraciones.SetValue("Gamma2", CStr(c7.IsChecked))
            Configuraciones.SetValue("Theta", CStr(c8.IsChecked))
            Configuraciones.SetValue("PoorSignal", CStr(c9.IsChecked))
            Configuraciones.SetValue("BlinkStrength", CStr(c10.IsChecked))
            Configuraciones.SetValue("Attention", CStr(c11.IsChecked))
            Configuraciones.SetValue("Meditation", CStr(c12.IsChecked))
            Configuraciones.SetValue("GazePointXLeft", CStr(c13.IsChecked))
            Configuraciones.SetValue("GazePointYLeft", CStr(c14.IsChecked))
            Configuraciones.SetValue("CamXLeft", CStr(c15.IsChecked))
            Configuraciones.SetValue("CamYLeft", CStr(c16.IsChecked))
            Configuraciones.SetValue("DistanceLeft", CStr(c17.IsChecked))
            Configuraciones.SetValue("PupilLeft", CStr(c18.IsChecked))
            Configuraciones.SetValue("ValidityLeft", CStr(c19.IsChecked))
            Configuraciones.SetValue("GazePointXRight", CStr(c20.IsChecked))
            Configuraciones.SetValue("GazePointYRight", CStr(c21.IsChecked))
            Configuraciones.SetValue("CamXRight", CStr(c22.IsChecked))
            Configuraciones.SetValue("CamYRight", CStr(c23.IsChecked))
            Configuraciones.SetValue("DistanceRight", CStr(c24.IsChecked))
            Configuraciones.SetValue("PupilRight", CStr(c25.IsChecked))
            Configuraciones.SetValue("ValidityRight", CStr(c26.IsChecked))
            Configuraciones.SetValue("FixationIndex", CStr(c27.IsChecked))
            Configuraciones.SetValue("GazePointX", CStr(c28.IsChecked))
            Configuraciones.SetValue("GazePointY", CStr(c29.IsChecked))
            Configuraciones.SetValue("Event", CStr(c30.IsChecked))
            Configuraciones.SetValue("EventKey", CStr(c31.IsChecked))
            Configuraciones.SetValue("Data1", CStr(c32.IsChecked))
            Configuraciones.SetValue("Data2", CStr(c33.IsChecked))
            Configuraciones.SetValue("Descriptor", CStr(c34.IsChecked))
            Configuraciones.SetValue("StimuliName", CStr(c35.IsChecked))
            Configuraciones.SetValue("StimuliID", CStr(c36.IsChecked))
            Configuraciones.SetValue("MediaWidth", CStr(c37.IsChecked))
            Configuraciones.SetValue("MediaHeight", CStr(c38.IsChecked))
            Configuraciones.SetValue("MediaPosX", CStr(c39.IsChecked))
            Configuraciones.SetValue("MediaPosY", CStr(c40.IsChecked))
            Configuraciones.SetValue("MappedFixationPointX", CStr(c41.IsChecked))
            Configuraciones.SetValue("MappedFixationPointY", CStr(c42.IsChecked))
            Configuraciones.SetValue("FixationDuration", CStr(c43.IsChecked))
            Configuraciones.SetValue("AoiIds", CStr(c44.IsChecked))
            Configuraciones.SetValue("AoiNames", CStr(c45.IsChecked))
            Configuraciones.SetValue("WebGroupImage", CStr(c46.IsChecked))
            Configuraciones.SetValue("MappedGazeDataPointX", CStr(c47.IsChecked))
            Configuraciones.SetValue("MappedGazeDataPointY", CStr(c48.IsChecked))
            Configuraciones.SetValue("MicroSecondTimestamp", CStr(c49.IsChecked))
            Configuraciones.SetValue("AbsoluteMicroSecondTimestamp", CStr(c50.IsChecked))


            ' The connection settings are saved after the checkbox flags. If any SetValue call
            ' throws, the calls before it are not undone here, and the exception text is shown.
            Configuraciones.SetValue("DBServer", txt1.Text)
            Configuraciones.SetValue("DBName", txt2.Text)
            Configuraciones.SetValue("DBUser", txt3.Text)
            Configuraciones.SetValue("DBPassword", txt4.Password)
            ' The confirmation appears only after all fifty-four values are written without an
            ' exception.
            MsgBox("Saved...", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnRestore_Click(sender As Object, e As RoutedEventArgs) Handles btnRestore.Click
        Dim dlg As New Microsoft.Win32.OpenFileDialog()
        ' Starts with an empty file name so the dialog does not suggest one.
        dlg.FileName = ""

        Dim result As Boolean? = dlg.ShowDialog()
        Dim archivo As String
        ' ShowDialog returns a nullable Boolean. Comparing it with True is only True when the user
        ' confirmed; cancelling or getting Nothing skips the restore.
        If result = True Then
            archivo = dlg.FileName
            If archivo <> "" Then
                ' Connects with the stored server and credentials but names the master database.
                ' The configured database name is then passed to fncRestore as the target to
                ' overwrite.
                cls = New clsDAL(CStr(Configuraciones.GetValue("DBServer", Type.GetType("System.String"))), "master", CStr(Configuraciones.GetValue("DBUser", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBPassword", Type.GetType("System.String"))))
                ' The success message appears only when fncRestore returns True. On False the
                ' dialog shows nothing, but the connection is still closed.
                If cls.fncRestore(CStr(Configuraciones.GetValue("DBName", Type.GetType("System.String"))), archivo) Then
                    MsgBox("Database Restored successful...", MsgBoxStyle.Information)
                End If
                cls.fncCloseConnection()
            End If
        End If
    End Sub

    Private Sub btnBackup_Click(sender As Object, e As RoutedEventArgs) Handles btnBackup.Click
        Dim dlg As New Microsoft.Win32.SaveFileDialog()
        dlg.FileName = ""

        ' Same confirm check as the restore: the backup runs only when the dialog returns True and
        ' a path was chosen.
        Dim result As Boolean? = dlg.ShowDialog()
        Dim archivo As String
        If result = True Then
            archivo = dlg.FileName
            If archivo <> "" Then
                ' Unlike the restore, the backup connects to the configured database itself, and
                ' fncBackup only gets the target file path.
                cls = New clsDAL(CStr(Configuraciones.GetValue("DBServer", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBName", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBUser", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBPassword", Type.GetType("System.String"))))
                If cls.fncBackup(archivo) Then
                    MsgBox("Database Backup successful...", MsgBoxStyle.Information)
                End If
                cls.fncCloseConnection()
            End If
        End If
    End Sub

    Private Sub btnProyecto_Click(sender As Object, e As RoutedEventArgs) Handles btnProyecto.Click
        ' InputBox returns an empty string when cancelled or left blank, and the empty check below
        ' then ends the handler without touching the database.
        Dim Proyecto As String = InputBox("Project to Delete (remember this operation can not reversed)", "Warning !!!", "")
        Dim result As Windows.Forms.DialogResult
        If Proyecto <> "" Then
            ' The Yes/No box result is compared with the Forms DialogResult.No value. Only a No
            ' answer stops the delete; Yes goes on.
            result = MsgBox("Are you sure to delete project [" & Proyecto & "]", MsgBoxStyle.Question + vbYesNo + vbCritical, "DordaTro NeuroStore")

            If result = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            ' The connection is opened only after the user confirms, using the stored settings
            ' rather than the form fields.
            cls = New clsDAL(CStr(Configuraciones.GetValue("DBServer", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBName", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBUser", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBPassword", Type.GetType("System.String"))))
            If cls.fncDelProyecto(Proyecto) Then
                MsgBox("Project deleted...", MsgBoxStyle.Information)
            End If
            cls.fncCloseConnection()
        End If
    End Sub

    Private Sub btnProyectoUser_Click(sender As Object, e As RoutedEventArgs) Handles btnProyectoUser.Click
        Dim Proyecto, Usuario As String
        ' Both prompts are always shown, user first and then project, before either answer is
        ' checked.
        Usuario = InputBox("User to Delete (remember this operation can not reversed)", "Warning !!!", "")
        Proyecto = InputBox("Project to Delete (remember this operation can not reversed)", "Warning !!!", "")
        Dim result As Windows.Forms.DialogResult
        ' The delete goes ahead only when both names are non-empty. Leaving either prompt blank or
        ' cancelling it ends the handler silently.
        If Proyecto <> "" And Usuario <> "" Then
            result = MsgBox("Are you sure to delete project [" & Proyecto & "] and User [" & Usuario & "]", MsgBoxStyle.Question + vbYesNo + vbCritical, "DordaTro NeuroStore")

            If result = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            cls = New clsDAL(CStr(Configuraciones.GetValue("DBServer", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBName", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBUser", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBPassword", Type.GetType("System.String"))))
            ' Both names go to a single fncDelProyectoUsuario call, project first and user second.
            ' The message appears only when it returns True.
            If cls.fncDelProyectoUsuario(Proyecto, Usuario) Then
                MsgBox("User of the project deleted...", MsgBoxStyle.Information)
            End If
            cls.fncCloseConnection()
        End If
    End Sub

    Private Sub btnSQL_Click(sender As Object, e As RoutedEventArgs) Handles btnSQL.Click
        Dim dlg As New Microsoft.Win32.OpenFileDialog()
        dlg.FileName = ""
        dlg.DefaultExt = ".sql"
        ' The filter limits the dialog to .sql files, and DefaultExt adds ".sql" when a typed name
        ' has no extension.
        dlg.Filter = "SQL documents (.sql)|*.sql"


        Dim result As Boolean? = dlg.ShowDialog()
        Dim archivo As String
        If result = True Then
            archivo = dlg.FileName
            If archivo <> "" Then
                cls = New clsDAL(CStr(Configuraciones.GetValue("DBServer", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBName", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBUser", Type.GetType("System.String"))), CStr(Configuraciones.GetValue("DBPassword", Type.GetType("System.String"))))
                Try
                    ' The result is stored in the shared clsMsg field of clsDAL, so it stays
                    ' readable through the class after this handler ends. The second argument is
                    ' passed through unchanged.
                    clsDAL.clsMsg = cls.ExecuteSQLFile(archivo, 10)
                    ' A result that is not valid becomes an exception carrying its message, so the
                    ' shared Catch shows it in the same way as a failure thrown inside
                    ' ExecuteSQLFile.
                    If Not clsDAL.clsMsg.bolValido Then Throw New Exception(clsDAL.clsMsg.strMensaje)

                    MsgBox("File executed successful...", MsgBoxStyle.Information)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                Finally
                    ' The Finally closes the connection whether the script succeeded, reported
                    ' failure or threw.
                    cls.fncCloseConnection()
                End Try
            End If
        End If
    End Sub

    Private Sub btnRegister_Click(sender As Object, e As RoutedEventArgs) Handles btnRegister.Click
        Dim objLicence As VelnoVel.Licence.Licence = New Licence.Licence
        ' The machine fingerprint is sent with the key so the licence service can tie the
        ' registration to this machine.
        Dim _hash As String = FingerPrintHelper.Value()

        If Not (String.IsNullOrEmpty(txtLicenceKey.Text)) Then
            Dim _finger As Licence.FingerPrint = objLicence.LicenceRegister(txtLicenceKey.Text, _hash)
            ' The shared licence state takes the service's verdict straight away, whether valid or
            ' not, before the local hash is saved.
            ConfigLicenceHelper.GetInstance.IsValidLicence = _finger.Valid

            If _finger.Valid Then
                Try
                    ' Only a valid result is saved. The returned hash is what the constructor
                    ' decrypts on a later opening to show the key again. If saving the settings
                    ' throws, the controls stay as they were and the error is shown.
                    My.Settings.LicenceHash = _finger.LicenceHash
                    My.Settings.Save()

                    ' Locks the key box and swaps Register for Release, matching the licensed
                    ' layout set up in the constructor.
                    btnRegister.IsEnabled = False
                    btnRelease.IsEnabled = True
                    txtLicenceKey.IsEnabled = False

                    MsgBox(_finger.Message, MsgBoxStyle.Information)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
            Else
                MsgBox(_finger.Message, MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Please insert a licence key.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub btnRelease_Click(sender As Object, e As RoutedEventArgs) Handles btnRelease.Click
        Dim objLicence As VelnoVel.Licence.Licence = New Licence.Licence
        Dim _hash As String = FingerPrintHelper.Value()
        Dim exeConfig As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)


        Try
            ' Release sends the stored licence hash and this machine's fingerprint. Any exception,
            ' including one from the call itself, is shown as a critical message.
            Dim _finger As Licence.FingerPrint = objLicence.LiberateLicence(My.Settings.LicenceHash, _hash)

            If _finger.Valid Then
                MsgBox(_finger.Message, MsgBoxStyle.Information)
                ' Overwrites the stored hash with the literal text "null" and saves it before the
                ' shared licence state is cleared.
                My.Settings.LicenceHash = "null"
                My.Settings.Save()

                ' Re-enables the key box and Register so a new key can be entered in this session.
                txtLicenceKey.IsEnabled = True
                btnRegister.IsEnabled = True

                ConfigLicenceHelper.GetInstance.IsValidLicence = False
            Else
                MsgBox(_finger.Message, MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnTrial_Click(sender As Object, e As RoutedEventArgs) Handles btnTrial.Click
        ' The fields are checked in order: first name, last name, telephone, then email. Only the
        ' first empty one is reported, and the service is called only when all four have text.
        If Not (String.IsNullOrEmpty(txtFirstName.Text)) Then
            If Not (String.IsNullOrEmpty(txtLastName.Text)) Then
                If Not (String.IsNullOrEmpty(txtTelePhone.Text)) Then
                    If Not (String.IsNullOrEmpty(txtEmail.Text)) Then
                        Dim objLicence As VelnoVel.Licence.Licence = New Licence.Licence
                        Dim _hash As String = FingerPrintHelper.Value()

                        Try
                            ' Sends the contact details and the fingerprint. A valid result gives
                            ' a licence hash that is stored in the same way as a registered key.
                            Dim _finger As Licence.FingerPrint = objLicence.GetTtrialLicence(txtFirstName.Text, txtLastName.Text, txtTelePhone.Text, txtEmail.Text, _hash)
                            If _finger.Valid Then
                                My.Settings.LicenceHash = _finger.LicenceHash
                                My.Settings.Save()

                                ' Applies the licensed layout: only Release stays enabled, and the
                                ' key box is locked.
                                btnRegister.IsEnabled = False
                                btnRelease.IsEnabled = True
                                btnTrial.IsEnabled = False
                                txtLicenceKey.IsEnabled = False

                                MsgBox(_finger.Message, MsgBoxStyle.Information)
                            Else
                                MsgBox(_finger.Message, MsgBoxStyle.Critical)
                            End If
                        Catch ex As Exception
                            ' Every exception from the request or the settings save is reported as
                            ' a connection problem. The actual exception message is not shown.
                            MsgBox("Please check your internet connection.", MsgBoxStyle.Critical)
                        End Try
                    Else
                        MsgBox("Please insert your email address.", MsgBoxStyle.Critical)
                    End If
                Else
                    MsgBox("Please insert your telephone number.", MsgBoxStyle.Critical)
                End If
            Else
                MsgBox("Please insert your last name.", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Please insert your first name.", MsgBoxStyle.Critical)
        End If
    End Sub
End Class
