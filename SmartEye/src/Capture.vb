' Shows a live capture preview, waits up to about twenty seconds for video and audio signals, then
' lets the user record while filling in deal fields built at runtime, and finally uploads the
' entry. Capture_Shown builds one input row per session data field and starts the preview. The
' preview-started handler polls for signals and enables Record. RecordButton_Click creates the
' server entry and starts the file, and the recording-started handler switches the buttons and
' starts the timer. SaveButton_Click validates, copies the values into the current entry, stops
' recording and uploads. StopRecording is the one teardown path; because it sets videoGrabber to
' Nothing, any later call does nothing.
Imports System.Media
Imports System.ServiceModel
Imports LorreZo.SmartEye.API
Imports Telerik.WinControls.UI
Imports VidGrab

Public Class Capture

    ''' <summary>
    ''' Clamped peak percentages must exceed this on at least one channel, so 3 or more counts as an
    ''' audio signal.
    ''' </summary>
    Private Const AUDIO_SIGNAL_THRESHOLD As Integer = 2

    ''' <summary>
    ''' Created in Capture_Shown and released by StopRecording, which sets it back to Nothing; the
    ''' polling loop and StopRecording check for Nothing before using it.
    ''' </summary>
    Private videoGrabber As VideoGrabber
    ''' <summary>
    ''' Describes the file being recorded and is appended to the local video file collection once
    ''' recording starts.
    ''' </summary>
    Private videoFile As VideoFile
    ''' <summary>
    ''' Reset before the preview starts; the polling loop sets it, and it is read again when the
    ''' loop ends.
    ''' </summary>
    Private videoSignalDetected As Boolean
    ''' <summary>
    ''' Set only by the audio peak handler, which runs during the polling loop's DoEvents calls, and
    ''' never cleared once set.
    ''' </summary>
    Private audioSignalDetected As Boolean
    ''' <summary>
    ''' Keeps the test tone to at most one play per preview.
    ''' </summary>
    Private audioTestSoundPlayed As Boolean
    ''' <summary>
    ''' Baseline for the signal wait, which ends 20 whole seconds after this.
    ''' </summary>
    Private previewStartTime As DateTime
    Private recordingStartTime As DateTime
    ''' <summary>
    ''' Left at Nothing (DateTime.MinValue) until the three-hour cap or StopRecording fills it;
    ''' StopRecording keeps an earlier value, so the cap time wins.
    ''' </summary>
    Private recordingEndTime As DateTime
    ''' <summary>
    ''' Table row for the next field, also used as that input's tab index; it goes up by one per
    ''' field.
    ''' </summary>
    Private currentRowIndex As Integer = 0
    ''' <summary>
    ''' Set by Cancel so that the signal wait loop, still running through DoEvents, exits and skips
    ''' its prompts.
    ''' </summary>
    Private closeClicked As Boolean = False

    Private Enum SmartEyeDataInputTypes
        TextBox = 1
        NumericBox = 2
        CheckBox = 3
        YesNoRadioButtons = 4
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Save stays enabled from the start of recording until a successful save, so the form cannot
    ''' be closed while a recording is unsaved; otherwise the grabber is torn down.
    ''' </summary>
    Private Sub Capture_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If SaveButton.Enabled Then
            e.Cancel = True
            CustomMessageBoxManager.Show("You must save this transaction before exiting this screen.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
        Else
            CloseFormDisposeVideoGrabber()
        End If
    End Sub

    ''' <summary>
    ''' Every button that moves the flow forward starts disabled; Record is enabled later, only by
    ''' the preview-started handler. The handlers are attached before StartPreview so that the
    ''' preview-started event is not missed. previewStartTime is taken just before the launch, so
    ''' the 20-second wait counts from the moment the preview starts.
    ''' </summary>
    Private Sub Capture_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Me.Text = MiscMethods.GenerateFormTitle("New Recording")

            MiscMethods.SetWaitCursor()

            RecordingProgressLabel.Text = "Starting preview..."
            SaveButton.Enabled = False
            RecordButton.Enabled = False

            Dim currentSettings As SharedSettings = SharedUtility.LoadSettings()

            For Each DataField As DataField In SessionData.CurrentDataFields
                AddDealDataInput(DataField)
            Next

            videoGrabber = VideoGrabberWrapper.CreateVideoGrabber(currentSettings, SessionData.CurrentLocation.LocationName)

            ' Fills the panel with a 1-pixel border on each side; for example, a panel 402 wide
            ' gives a grabber 400 wide at left 1.
            videoGrabber.Parent = PreviewPanel
            videoGrabber.Left = 1
            videoGrabber.Width = PreviewPanel.Width - 2
            videoGrabber.Top = 1
            videoGrabber.Height = PreviewPanel.Height - 2
            audioSignalDetected = False
            videoSignalDetected = False
            audioTestSoundPlayed = False

            AddHandler videoGrabber.OnAudioPeak, AddressOf OnVideoGrabberAudioPeak
            AddHandler videoGrabber.OnPreviewStarted, AddressOf OnVideoGrabberPreviewStarted
            AddHandler videoGrabber.OnRecordingStarted, AddressOf OnVideoGrabberRecordingStarted
            AddHandler videoGrabber.OnLog, AddressOf OnVideoGrabberLog
            AddHandler videoGrabber.OnLastCommandCompleted, AddressOf OnVideoGrabberLastCommandCompleted

            previewStartTime = DateTime.Now

            videoGrabber.StartPreview()
        Catch ex As Exception
            ' On failure only Cancel stays usable and the error marker shows; Save stays disabled,
            ' so closing is not blocked.
            RecordButton.Enabled = False
            CancelButton.Enabled = True
            SaveButton.Enabled = False
            ErrorImage.Visible = True
            ErrorLabel.Visible = True

            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            MiscMethods.RestoreLastCursor()
        End Try
    End Sub

    ''' <summary>
    ''' Adds one row: the label goes in column 0 and the input in column 1. The input's Name and Tag
    ''' are the field ID so that SaveButton_Click can look it up by name, and CausesValidation
    ''' carries the required flag that SaveButton_Click reads back. A data type with no matching
    ''' case leaves column 1 empty.
    ''' </summary>
    Private Sub AddDealDataInput(dataField As DataField)
        DealDataTableLayout.AutoScroll = True

        Dim DealDataLabel As RadLabel = CreateDealDataLabel(dataField.Label, dataField.IsRequired)
        DealDataTableLayout.Controls.Add(DealDataLabel, 0, currentRowIndex)

        Select Case dataField.DataType
            Case DataTypes.IntegerValue
                Dim DealDataTextBox As New RadMaskedEditBox
                With DealDataTextBox
                    .TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

                    ' VehicleYear gets a four-digit mask, which matches the exact-length check in
                    ' SaveButton_Click; any other integer field takes a free numeric value.
                    If dataField.ID = "VehicleYear" Then
                        .MaskType = MaskType.Standard
                        .Mask = "0000"
                    Else
                        .MaskType = MaskType.Numeric
                    End If

                    .Name = dataField.ID
                    .Tag = dataField.ID
                    .Dock = DockStyle.Fill
                    .ThemeName = "Office2010Black"

                    ' The required flag is stored in CausesValidation, and SaveButton_Click reads
                    ' it to decide whether an empty value blocks saving.
                    If dataField.IsRequired Then
                        .NullText = "This field is required"
                        .CausesValidation = True
                    Else
                        .CausesValidation = False
                    End If

                    .TabIndex = currentRowIndex
                End With

                DealDataTableLayout.Controls.Add(DealDataTextBox, 1, currentRowIndex)

            Case DataTypes.TextValue
                Dim DealDataTextBox As New RadTextBox
                With DealDataTextBox
                    ' Text is forced to upper case and capped at 50 characters; long text below
                    ' allows 255 characters on multiple lines.
                    .CharacterCasing = CharacterCasing.Upper
                    .MaxLength = 50
                    .Name = dataField.ID
                    .Tag = dataField.ID
                    .Dock = DockStyle.Fill

                    If dataField.IsRequired Then
                        .NullText = "This field is required"
                        .CausesValidation = True
                    Else
                        .CausesValidation = False
                    End If

                    .ThemeName = "Office2010Black"
                    .TabIndex = currentRowIndex
                End With

                DealDataTableLayout.Controls.Add(DealDataTextBox, 1, currentRowIndex)

            Case DataTypes.LongTextValue
                Dim DealDataTextBox As New RadTextBox
                With DealDataTextBox
                    .CharacterCasing = CharacterCasing.Upper
                    .AutoSize = False
                    .MaxLength = 255
                    .Multiline = True
                    .Name = dataField.ID
                    .Tag = dataField.ID
                    .Dock = DockStyle.Fill

                    If dataField.IsRequired Then
                        .NullText = "This field is required"
                        .CausesValidation = True
                    Else
                        .CausesValidation = False
                    End If

                    .ThemeName = "Office2010Black"
                    .TabIndex = currentRowIndex
                End With

                DealDataTableLayout.Controls.Add(DealDataTextBox, 1, currentRowIndex)

            ' A boolean becomes a Yes/No radio pair inside a flow panel named by the field ID.
            ' Validation reads Controls(0) as Yes and Controls(1) as No, so the order in which
            ' they are added matters. Value collection finds them by the _YES and _NO suffixes.
            Case DataTypes.BooleanValue
                Dim YesRadioButton As New RadRadioButton
                With YesRadioButton
                    .Name = dataField.ID & "_YES"
                    .Tag = dataField.ID & "_YES"
                    .Text = "Yes"
                    .AutoSize = True
                    .ThemeName = "Office2010Black"
                    .TabStop = True
                    .TabIndex = 0
                End With

                Dim NoRadioButton As New RadRadioButton
                With NoRadioButton
                    .Name = dataField.ID & "_NO"
                    .Tag = dataField.ID & "_NO"
                    .Text = "No"
                    .AutoSize = True
                    .ThemeName = "Office2010Black"
                    .TabStop = True
                    .TabIndex = 1
                End With

                Dim DealDataFlowLayoutPanel As New FlowLayoutPanel
                With DealDataFlowLayoutPanel
                    .Height = DealDataLabel.Height
                    .Name = dataField.ID
                    .Tag = dataField.ID
                    .Dock = DockStyle.Fill
                    .FlowDirection = FlowDirection.LeftToRight
                    .Controls.Add(YesRadioButton)
                    .Controls.Add(NoRadioButton)
                    If dataField.IsRequired Then
                        .CausesValidation = True
                    Else
                        .CausesValidation = False
                    End If
                    .TabStop = True
                    .TabIndex = currentRowIndex
                End With

                DealDataTableLayout.Controls.Add(DealDataFlowLayoutPanel, 1, currentRowIndex)
        End Select

        ' After the first row, control index 0 is its label and index 1 its input, so focus lands
        ' on the first field.
        If currentRowIndex = 0 Then
            DealDataTableLayout.Controls.Item(1).Focus()
        End If
        currentRowIndex += 1
    End Sub

    ''' <summary>
    ''' With no As clause the function returns Object; a bold font marks a required field.
    ''' </summary>
    Private Function CreateDealDataLabel(LabelText As String, IsRequired As Boolean)
        Dim DealDataLabel As New RadLabel
        With DealDataLabel
            .AutoSize = True
            .BackColor = Color.Transparent
            If IsRequired Then
                .Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
            Else
                .Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
            End If
            .Dock = DockStyle.Fill
            .TextAlignment = ContentAlignment.MiddleLeft
            .Text = LabelText
        End With

        Return DealDataLabel
    End Function

    ''' <summary>
    ''' The server entry must exist first, because it supplies the EntryID and the base file name.
    ''' The button and timer changes happen later, in OnVideoGrabberRecordingStarted, so Record
    ''' stays enabled if anything here fails.
    ''' </summary>
    Private Sub RecordButton_Click(sender As Object, e As EventArgs) Handles RecordButton.Click
        Try
            MiscMethods.SetWaitCursor()

            Dim currentSettings As SharedSettings = SharedUtility.LoadSettings()

            Dim api As New SmartEyeAPIClient()

            ' Needs the session access token and the current location; the device names are sent
            ' along with the new entry.
            SessionData.CurrentEntry = api.CreateEntry(SessionData.AccessToken, SessionData.CurrentLocation, currentSettings.SystemID, MiscMethods.appVersionString, videoGrabber.VideoDeviceName, videoGrabber.AudioDeviceName)

            videoFile = New VideoFile
            videoFile.LoginID = SessionData.LoginID
            videoFile.EntryID = SessionData.CurrentEntry.EntryID
            videoFile.SystemID = currentSettings.SystemID

            ' For example, a server name "abc" becomes "abc.mp4" under the MP4 setting and
            ' "abc.wmv" otherwise.
            If currentSettings.OutputFileFormat = SharedSettings.OutputFileFormats.Mp4Format Then
                SessionData.CurrentEntry.VidCapFileName += ".mp4"
            Else
                SessionData.CurrentEntry.VidCapFileName += ".wmv"
            End If

            videoFile.Filename = SessionData.CurrentEntry.VidCapFileName

            videoGrabber.SyncPreview = TSyncPreview.sp_True
            videoGrabber.RecordingFileName = SharedUtility.VideoStorageFolder & videoFile.Filename
            videoGrabber.StartRecording()

            ' The file is added to the local collection and saved right after recording starts.
            Dim videoFileCollection As VideoFileCollection = SharedUtility.LoadVideoFileCollection(False)
            videoFileCollection.VideoFiles.Add(videoFile)
            videoFileCollection.Save()

            FlashWindow.Start(Me)
        Catch ex As ServiceModel.CommunicationException
            ' An expired token ends the whole process with End; any other communication failure
            ' leaves Record enabled, so the user can retry.
            If ex.Message = "Access token expired" Then
                CustomMessageBoxManager.Show("Your session has expired.  The application will close and you must restart and log in to proceed.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
                End ' Application.Exit in a modal window ends only that window's loop under Mono
            Else
                CustomMessageBoxManager.Show("There was an error connecting to the SmartEye API. Please verify that your computer has Internet connectivity before retrying.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
            End If
        Catch ex As Exception
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            MiscMethods.RestoreLastCursor()
        End Try
    End Sub

    ''' <summary>
    ''' Works in two passes. The first checks the required inputs and stops at the first empty one,
    ''' because the check sits inside the loop. The second copies each field's value into the
    ''' current entry. Only after both passes does it stop recording, measure the file and upload;
    ''' an early exit leaves the recording running.
    ''' </summary>
    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        Try
            Dim emptyRequiredFieldExists As Boolean = False

            For Each ThisControl As Control In DealDataTableLayout.Controls
                ' Types are compared exactly, so only these three control types are checked and
                ' labels are skipped.
                If Not ThisControl.GetType Is GetType(RadLabel) Then
                    Select Case ThisControl.GetType
                        Case GetType(RadTextBox)
                            Dim CurrentTextBox As RadTextBox = DirectCast(ThisControl, RadTextBox)
                            ' Trimming is written back into the box, so a value of only spaces
                            ' counts as empty and the trimmed text is what gets saved.
                            CurrentTextBox.Text = CurrentTextBox.Text.Trim
                            If CurrentTextBox.CausesValidation _
                                And CurrentTextBox.Text = "" Then

                                emptyRequiredFieldExists = True
                            End If
                        Case GetType(RadMaskedEditBox)
                            Dim CurrentMaskedEditBox As RadMaskedEditBox = DirectCast(ThisControl, RadMaskedEditBox)
                            CurrentMaskedEditBox.Text = CurrentMaskedEditBox.Text.Trim
                            If CurrentMaskedEditBox.CausesValidation Then
                                ' VehicleYear needs exactly four characters: "199" fails and
                                ' "1999" passes.
                                If CurrentMaskedEditBox.Tag = "VehicleYear" Then
                                    If CurrentMaskedEditBox.Value.ToString.Length <> 4 Then
                                        emptyRequiredFieldExists = True
                                    End If
                                Else
                                    If CurrentMaskedEditBox.Value.ToString.Length < 1 Then
                                        emptyRequiredFieldExists = True
                                    End If
                                End If
                            End If
                        Case GetType(FlowLayoutPanel)
                            Dim CurrentFlowLayoutPanel As FlowLayoutPanel = DirectCast(ThisControl, FlowLayoutPanel)
                            If CurrentFlowLayoutPanel.CausesValidation Then
                                Dim YesRadioButtonIsChecked As Boolean = DirectCast(CurrentFlowLayoutPanel.Controls.Item(0), RadRadioButton).IsChecked
                                Dim NoRadioButtonIsChecked As Boolean = DirectCast(CurrentFlowLayoutPanel.Controls.Item(1), RadRadioButton).IsChecked
                                ' A required Yes/No field with neither button chosen counts as
                                ' missing.
                                If YesRadioButtonIsChecked = False And NoRadioButtonIsChecked = False Then
                                    emptyRequiredFieldExists = True

                                End If
                            End If
                    End Select
                    If emptyRequiredFieldExists Then
                        CustomMessageBoxManager.Show("At least one required field is missing a value.  Please enter values for all required fields before attempting to save.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
                        Exit Sub
                    End If
                End If
            Next

            SessionData.CurrentEntry.CustomFields = New List(Of CustomField)

            For Each DataField As DataField In SessionData.CurrentDataFields
                Select Case DataField.DataType
                    Case DataTypes.BooleanValue
                        ' Controls are found by field ID inside the first child of DealDataPanel,
                        ' which is expected to be DealDataTableLayout.
                        Dim ThisFlowLayoutPanel As FlowLayoutPanel = DirectCast(DealDataPanel.Controls.Item(0).Controls(DataField.ID), FlowLayoutPanel)
                        Dim YesRadioButton As RadRadioButton = DirectCast(ThisFlowLayoutPanel.Controls(DataField.ID + "_YES"), RadRadioButton)
                        Dim NoRadioButton As RadRadioButton = DirectCast(ThisFlowLayoutPanel.Controls(DataField.ID + "_NO"), RadRadioButton)

                        Dim controlValue As Boolean
                        ' An unchecked Yes gives False, including an optional field where neither
                        ' button was chosen.
                        If YesRadioButton.IsChecked Then
                            controlValue = True
                        Else
                            controlValue = False
                        End If
                        PopulateValueIntoSession(DataField, controlValue)

                    Case DataTypes.IntegerValue
                        Dim ThisMaskedEditBox As RadMaskedEditBox = DirectCast(DealDataPanel.Controls.Item(0).Controls(DataField.ID), RadMaskedEditBox)
                        Dim controlValue As Integer
                        Try
                            ' A value that Convert.ToInt32 rejects, such as non-numeric text, is
                            ' stored as Integer.MaxValue (2147483647).
                            controlValue = Convert.ToInt32(ThisMaskedEditBox.Value)
                        Catch ex As Exception
                            controlValue = Integer.MaxValue
                        End Try
                        PopulateValueIntoSession(DataField, controlValue)

                    Case DataTypes.TextValue, DataTypes.LongTextValue
                        Dim ThisTextBox As RadTextBox = DirectCast(DealDataPanel.Controls.Item(0).Controls(DataField.ID), RadTextBox)
                        PopulateValueIntoSession(DataField, ThisTextBox.Text)

                End Select
            Next

            ' Runs after the values are read and before the length and size are measured, because
            ' it sets recordingEndTime and closes the recording.
            StopRecording()

            ' Whole seconds between start and end; for example, 10:00:05 to 10:02:07 gives 122. If
            ' the three-hour cap fired, the end time is the cap time.
            SessionData.CurrentEntry.VideoLengthInSeconds = DateDiff(DateInterval.Second, recordingStartTime, recordingEndTime)

            ' Size in bytes of the recorded file under the base path's videos folder; if the file
            ' is missing, the error goes to the handler below.
            SessionData.CurrentEntry.VidCapFileSize = FileLen(SharedSettings.BasePath & "videos\" & SessionData.CurrentEntry.VidCapFileName)

            Dim api As New SmartEyeAPIClient()

            api.UpdateEntryData(SessionData.AccessToken, SessionData.CurrentEntry)

            ' Disabled before Close so that FormClosing lets the form close.
            SaveButton.Enabled = False

            Me.Close()
        Catch ex As Exception
            ' If the upload fails, Save stays enabled and a retry reruns everything. CustomFields
            ' is rebuilt, StopRecording does nothing because the grabber is gone, and the first
            ' end time is kept.
            If ex.Message = "Access token expired" Then
                CustomMessageBoxManager.Show("Your video was saved, but your session has expired, so its deal data was not.  The application will close and you must restart and log in to proceed.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
                End ' Application.Exit in a modal window ends only that window's loop under Mono
            Else
                CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.Message, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
            End If
        Finally
            MiscMethods.RestoreLastCursor()
        End Try
    End Sub

    ''' <summary>
    ''' A built-in field is written to the entry property that matches its ID, and an ID not listed
    ''' is ignored. A custom field becomes a CustomField appended to the list that SaveButton_Click
    ''' has just reset. The Object value is converted late-bound on assignment.
    ''' </summary>
    Private Sub PopulateValueIntoSession(dataField As DataField, dataValue As Object)
        If dataField.IsCustom = False Then
            Select Case dataField.ID
                Case "DealNumber"
                    SessionData.CurrentEntry.DealNumber = dataValue
                Case "FirstName"
                    SessionData.CurrentEntry.FirstName = dataValue
                Case "LastName"
                    SessionData.CurrentEntry.LastName = dataValue
                Case "Notes"
                    SessionData.CurrentEntry.Notes = dataValue
                Case "StockNumber"
                    SessionData.CurrentEntry.StockNumber = dataValue
                Case "VehicleMake"
                    SessionData.CurrentEntry.VehicleMake = dataValue
                Case "VehicleModel"
                    SessionData.CurrentEntry.VehicleModel = dataValue
                Case "VehicleYear"
                    SessionData.CurrentEntry.VehicleYear = dataValue
            End Select
        Else
            Dim customField As New CustomField
            customField.ID = dataField.ID

            Select Case dataField.DataType
                Case DataTypes.BooleanValue
                    customField.BooleanValue = dataValue
                Case DataTypes.IntegerValue
                    customField.IntegerValue = dataValue
                Case DataTypes.TextValue, DataTypes.LongTextValue
                    customField.TextValue = dataValue
            End Select

            customField.DataType = dataField.DataType
            SessionData.CurrentEntry.CustomFields.Add(customField)
        End If
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        ' Set before stopping, so that a signal wait still running through DoEvents exits without
        ' prompting; FormClosing then calls StopRecording again, which does nothing.
        closeClicked = True
        StopRecording()
        Me.Close()
    End Sub

    ''' <summary>
    ''' FormClosing's teardown goes through StopRecording, so there is only one cleanup path.
    ''' </summary>
    Private Sub CloseFormDisposeVideoGrabber()
        StopRecording()
    End Sub

    ''' <summary>
    ''' Flashing is stopped on every call. The rest runs only while a grabber exists: it keeps any
    ''' end time already set, stops the preview and the recording, and then removes and disposes the
    ''' grabber so that later calls do nothing.
    ''' </summary>
    Private Sub StopRecording()
        FlashWindow.Stop(Me)

        If Not videoGrabber Is Nothing Then
            If recordingEndTime = Nothing Then
                recordingEndTime = DateTime.Now
            End If

            videoGrabber.StopPreview()
            videoGrabber.StopRecording()

            RecordingTimer.Enabled = False

            RecordingProgressLabel.Text = "Recording stopped."

            PreviewPanel.Controls.Remove(videoGrabber)
            videoGrabber.Dispose()
            videoGrabber = Nothing
        End If
    End Sub

    Private Sub OnVideoGrabberAudioPeak(ByVal sender As System.Object, ByVal e As VidGrab.TOnAudioPeakEventArgs)
        ' Convert.ToInt32 rounds, and the result is clamped to 0–100 for the level bars; for
        ' example, 104.7 becomes 105 and then 100.
        Dim leftPercent As Integer = Convert.ToInt32(e.left_Percent)
        Dim rightPercent As Integer = Convert.ToInt32(e.right_Percent)

        If leftPercent < 0 Then leftPercent = 0
        If rightPercent < 0 Then rightPercent = 0
        If leftPercent > 100 Then leftPercent = 100
        If rightPercent > 100 Then rightPercent = 100

        LeftLevelBar.Value1 = leftPercent
        RightLevelBar.Value1 = rightPercent

        If Not audioSignalDetected Then
            If leftPercent > AUDIO_SIGNAL_THRESHOLD Or rightPercent > AUDIO_SIGNAL_THRESHOLD Then
                audioSignalDetected = True
            End If
        End If
    End Sub

    Private Shared Sub OnVideoGrabberLog(ByVal sender As System.Object, ByVal e As VidGrab.TOnLogEventArgs)
        If Not e Is Nothing Then
            If e.infoMsg <> "" Then

            End If
        End If
    End Sub

    Private Shared Sub OnVideoGrabberLastCommandCompleted(ByVal sender As System.Object, ByVal e As VidGrab.TOnProgressEventArgs)
    End Sub

    ''' <summary>
    ''' From here Cancel is disabled and Save enabled, so the form can only be left by saving. The
    ''' start time is taken when recording actually begins, not when Record was clicked.
    ''' </summary>
    Private Sub OnVideoGrabberRecordingStarted(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RecordButton.Enabled = False
        SaveButton.Enabled = True
        CancelButton.Enabled = False
        RecordingTimer.Enabled = True
        RecordingProgressLabel.Text = "Currently recording..."

        recordingStartTime = DateTime.Now
    End Sub

    ''' <summary>
    ''' Blocks inside the event handler, pumping messages with DoEvents, until both signals are
    ''' found, Cancel is clicked, or 20 seconds have passed since previewStartTime. The audio flag
    ''' changes only through peak events handled during DoEvents.
    ''' </summary>
    Private Sub OnVideoGrabberPreviewStarted(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MiscMethods.SetWaitCursor()

        RecordingProgressLabel.Text = "Waiting for video and audio signals..."

        Dim previewTimeCounter As Integer = 0

        Do While closeClicked = False And (videoSignalDetected = False Or audioSignalDetected = False) And previewTimeCounter < 20
            System.Windows.Forms.Application.DoEvents()

            ' Cancel can dispose the grabber during DoEvents, so it is checked before each poll.
            If Not videoGrabber Is Nothing Then
                videoSignalDetected = videoGrabber.IsVideoSignalDetected(False, True, 30, 30, 30, True)
            End If

            ' After 3 seconds with no audio, the app's testtone.wav is played once, so that a
            ' connected audio input has something to pick up.
            If audioSignalDetected = False And audioTestSoundPlayed = False And previewTimeCounter >= 3 Then
                Dim audioFilePath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c) & "\testtone.wav"
                Dim audioPlayer As New SoundPlayer(audioFilePath)
                audioPlayer.Play()
                audioTestSoundPlayed = True
            End If

            If videoSignalDetected And audioSignalDetected = False Then
                RecordingProgressLabel.Text = "Video signal detected.  Waiting for audio signal..."
            ElseIf Not videoSignalDetected And audioSignalDetected Then
                RecordingProgressLabel.Text = "Audio signal detected.  Waiting for video signal..."
            End If

            ' Whole seconds since the preview started; the loop ends once this reaches 20.
            previewTimeCounter = DateDiff(DateInterval.Second, previewStartTime, DateTime.Now)
        Loop

        MiscMethods.SetDefaultCursor()

        ' Answering No to either prompt leaves Record disabled, so Cancel is the only way forward.
        If Not closeClicked Then
            If videoSignalDetected = False Then
                If CustomMessageBoxManager.Show("A video signal was not detected, or was extremely dark. Proceeding may result in an unusable video. Do you wish to proceed anyway?", CustomMessageBoxManager.CustomMessageBoxButtons.YesNo, CustomMessageBoxManager.CustomMessageBoxIcons.Question) = DialogResult.No Then
                    RecordingProgressLabel.Text = "Preview started.  No video signal detected."
                    Return
                End If
            End If

            If audioSignalDetected = False Then
                If CustomMessageBoxManager.Show("An audio signal was not detected, or was extremely quiet. Proceeding may result in an unusable video. Do you wish to proceed anyway?", CustomMessageBoxManager.CustomMessageBoxButtons.YesNo, CustomMessageBoxManager.CustomMessageBoxIcons.Question) = DialogResult.No Then
                    RecordingProgressLabel.Text = "Preview started.  No audio signal detected."
                    Return
                End If
            End If

            RecordingProgressLabel.Text = "Preview started.  Ready to record."
            RecordButton.Enabled = True
        End If
    End Sub

    Private Sub RecordingTimer_Tick(sender As Object, e As EventArgs) Handles RecordingTimer.Tick
        Dim elapsedTime As TimeSpan = DateTime.Now.Subtract(recordingStartTime)
        ' Formats as H:MM:SS; for example, 1 hour 5 minutes 3 seconds shows as "1:05:03".
        Dim elapsedTimeString As String = elapsedTime.Hours.ToString & ":" & elapsedTime.Minutes.ToString("00") & ":" & elapsedTime.Seconds.ToString("00")

        RecordingProgressLabel.Text = "Currently recording (" & elapsedTimeString & ")..."

        ' At three hours the timer stops, the end time is fixed and recording is paused;
        ' StopRecording later keeps this end time, so the saved length is about 10800 seconds.
        If elapsedTime.Hours >= 3 Then
            RecordingTimer.Stop()
            recordingEndTime = DateTime.Now
            videoGrabber.PauseRecording()
            CustomMessageBoxManager.Show("The recording process has been automatically stopped after three hours.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
        End If
    End Sub

End Class
