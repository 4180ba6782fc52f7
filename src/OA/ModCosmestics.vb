' Handles serial-number activation and a dated trial record. The serial and key are kept as two
' registry values, and activation and validation go through the eSellerate control. A successful
' activation is recorded through SetConfig on an Outlook application object. The trial record is a
' pipe-separated string encrypted with CAPICOM using the GUID setting as the secret. It is stored
' twice, in the ContactsGUID setting and in an Outlook config entry. Text creates it, WinFormId
' reads both copies and writes the last start-up date back, and UpdateText resets that date.
Imports Outlook = Interop.Outlook
Imports CAPICOM

Module ModCosmestics
    Private ReadOnly Property RegKey() As String
        Get
            Return "HKEY_LOCAL_MACHINE\Software\" & My.Application.Info.CompanyName & "\" & My.Application.Info.ProductName
        End Get
    End Property

    Friend Property RegName() As String
        Get
            ' Returns String.Empty when the SN value is missing; if the key itself does not exist,
            ' GetValue returns Nothing.
            Return (CType(My.Computer.Registry.GetValue(RegKey, "SN", String.Empty), String))
        End Get
        Set(ByVal value As String)
            My.Computer.Registry.SetValue(RegKey, "SN", value)
        End Set
    End Property
    Friend Property Reg2() As String
        Get
            Return (CType(My.Computer.Registry.GetValue(RegKey, "FN", String.Empty), String))
        End Get
        Set(ByVal value As String)
            My.Computer.Registry.SetValue(RegKey, "FN", value)
        End Set
    End Property

    Friend ReadOnly Property ExtraData() As String
        Get
            Return String.Empty
        End Get
    End Property


    ''' <summary>
    ''' Activates the stored serial manually and returns the raw status, where 0 is success. On
    ''' success the newest serial and key replace the registry values and the status is written to
    ''' config. On failure the status is mapped through Resize and logged.
    ''' </summary>
    Friend Function SetHotColor() As Integer

        Dim oESeller As New ESELLERATECONTROL350Lib.eSeller
        Dim Status As Integer = -1
        Status = oESeller.ManualActivateSerialNumber(My.Settings.PubID, My.Settings.PurchaseActId, RegName, My.Application.Info.Title, String.Empty)
        If (Status = 0) Then
            Dim nCount As Integer = oESeller.GetSerialNumberCount()
            If nCount > 0 Then
                Dim oApp As New Outlook.ApplicationClass
                ' The count itself is used as the index, so the last-numbered entry is taken.
                Reg2 = oESeller.GetSerialNumberKey(nCount)
                RegName = oESeller.GetSerialNumber(nCount)
                SetConfig(oApp, My.Settings.GUID, My.Settings.SidePanelModName, Status)
                oApp = Nothing
            End If
        Else
            Dim errText As String = String.Format(My.Resources.E_ActivateError, Resize(Status))
            ' VB does not treat backslash-n in the resource text as an escape, so those pairs are
            ' turned into real line breaks here.
            errText = errText.Replace("\n", System.Environment.NewLine)
            Log.WriteError("Error", errText, "ManualActivate")
        End If
        oESeller = Nothing
        Return Status
    End Function
    ''' <summary>
    ''' Maps a status to the number shown in messages. A status of -100 or lower keeps only its last
    ''' digit: -123 becomes "-123", then 3, giving (3 + 4000) * 5 = 20015. Higher values are used as
    ''' they are, so -25 gives 3975 * 5 = 19875 and 0 gives 20000.
    ''' </summary>
    Friend Function Resize(ByVal margin As Integer) As Integer


        Dim ReturnMargin As Integer = 0
        'if the margin is big enough then the last digit stands for the activation id
        If margin <= -100 Then
            Dim sMargin As String = CType(margin, String)
            ReturnMargin = CType(Microsoft.VisualBasic.Right(sMargin, 1), Integer)
        Else
            ReturnMargin = margin
        End If
        ' add the range to the resultant
        Return (ReturnMargin + 4000) * 5
    End Function

    Friend Sub SetLightGreenColor()

        Dim PurchaseStatus As Integer = -1
        Dim oESeller As New ESELLERATECONTROL350Lib.eSeller

        ' A zero result stores the new serial and key as SetHotColor does, but nothing is written
        ' to config here.
        PurchaseStatus = oESeller.Purchase(My.Settings.PubID, My.Settings.PurchaseESellerId, "", My.Settings.PurchaseErrorURL, "", "", 0, "", "", "", My.Settings.PurchaseActId, ExtraData)
        If (PurchaseStatus = 0) Then

            ' Get the serial number count.
            Dim nCount As Integer = oESeller.GetSerialNumberCount()

            ' Retrieve the serial number.
            If nCount > 0 Then
                Reg2 = oESeller.GetSerialNumberKey(nCount)
                RegName = oESeller.GetSerialNumber(nCount)
            End If
        Else
            Dim errText As String = String.Format(My.Resources.E_ActivateError, Resize(PurchaseStatus))
            errText = errText.Replace("\n", System.Environment.NewLine)
            Log.WriteError("Error", errText, "Purchase")
        End If
        oESeller = Nothing
    End Sub

    ''' <summary>
    ''' Each read contacts the activation service and may write config or show a message box.
    ''' FixedToolWindow means validation failed, None means activation succeeded, and Fixed3D means
    ''' activation failed.
    ''' </summary>
    Friend ReadOnly Property WinBorderStyle() As System.Windows.Forms.FormBorderStyle
        Get
            Dim oESeller As New ESELLERATECONTROL350Lib.eSeller

            Dim ActStatus As Integer = 0
            Dim style As System.Windows.Forms.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
            Dim sRegName As String = RegName

            Dim ValidStatus As Integer = -1
            ' lets assume that something went wrong during registration
            ValidStatus = oESeller.ValidateSerialNumber(sRegName, Reg2, ExtraData, My.Settings.PubKey)

            If (ValidStatus < 0) Then
                Return Windows.Forms.FormBorderStyle.FixedToolWindow
            End If

            ' lets check if the machine is already activated. (We check against the active activation ID)
            ActStatus = oESeller.ActivateSerialNumber(My.Settings.PubID, My.Settings.PurchaseActId, sRegName, 2)

            If (ActStatus = 0) Then
                Dim oApp As New Outlook.ApplicationClass
                style = System.Windows.Forms.FormBorderStyle.None
                ' here we will update the ID setting so we won't have to check against the purchase activation ID. 
                SetConfig(oApp, My.Settings.GUID, My.Settings.SidePanelModName, ActStatus)
                oApp = Nothing
            Else
                Dim errText As String = String.Format(My.Resources.E_ActivateError, Resize(ActStatus))
                errText = errText.Replace("\n", System.Environment.NewLine)
                Log.WriteError("Error", errText, String.Empty)
                MessageBox.Show(errText, "Information", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
            oESeller = Nothing
            Return style
        End Get
    End Property

    ''' <summary>
    ''' Checks the existing activation first and re-activates only if that check is non-zero.
    ''' Returns Minimized for an invalid serial, Normal when either call returns 0, and otherwise
    ''' Maximized after logging the mapped status.
    ''' </summary>
    Friend ReadOnly Property WinFormState() As System.Windows.Forms.FormWindowState
        Get
            Dim oESeller As New ESELLERATECONTROL350Lib.eSeller

            Dim FormState As System.Windows.Forms.FormWindowState = Windows.Forms.FormWindowState.Maximized
            Dim ActStatus As Integer = -1
            Dim sRegName As String = RegName
            ' lets assume that something went wrong during registration
            Dim ValidStatus As Integer = -1

            ValidStatus = oESeller.ValidateSerialNumber(sRegName, Reg2, ExtraData, My.Settings.PubKey)
            If (ValidStatus < 0) Then
                Return Windows.Forms.FormWindowState.Minimized
            End If

            ' lets check if the machine is already activated. (We check against the active activation ID)
            ActStatus = oESeller.ValidateActivation(My.Settings.PubID, My.Settings.PurchaseActId, sRegName)

            If (ActStatus <> 0) Then
                ActStatus = oESeller.ActivateSerialNumber(My.Settings.PubID, My.Settings.PurchaseActId, sRegName, 0)
                If (ActStatus = 0) Then
                    Dim oApp As New Outlook.ApplicationClass
                    ' here we will update the ID setting so we won't have to check against the purchase activation ID. 
                    SetConfig(oApp, My.Settings.GUID, My.Settings.SidePanelModName, ActStatus)
                    oApp = Nothing
                End If
            End If

            If (ActStatus = 0) Then
                FormState = Windows.Forms.FormWindowState.Normal
            Else
                Log.WriteError("Error", "Status: " & Resize(ActStatus).ToString, String.Empty)
            End If

            oESeller = Nothing

            Return FormState
        End Get
    End Property

    ''' <summary>
    ''' Joins the parts with "|", the reverse of the Split("|") calls that read the records.
    ''' </summary>
    Private Function FinalizeText(ByVal sText As String()) As String
        Dim sBuilder As New System.Text.StringBuilder
        Dim s As String = String.Empty
        For Each s In sText
            If sBuilder.Length = 0 Then
                sBuilder.Append(s)
            Else
                sBuilder.AppendFormat("|{0}", s)
            End If
        Next
        Return sBuilder.ToString
    End Function

    ''' <summary>
    ''' Sets the last start-up field (index 1) of both record copies to Date.MinValue in the AppInfo
    ''' format, then re-encrypts and stores them. Under On Error Resume Next a failing step is
    ''' skipped and the rest still run.
    ''' </summary>
    Friend Sub UpdateText(ByVal outlookApp As Outlook.Application)

        On Error Resume Next

        Dim sData As String = GetText(My.Settings.ContactsGUID)

        Dim sConfig As String = GetConfig(outlookApp, My.Settings.GUID, "C:\")
        sConfig = GetText(sConfig)

        Dim sInfoCur As String() = sData.Split("|")
        Dim sInfoReg As String() = sConfig.Split("|")
        sInfoCur(1) = Format(System.DateTime.MinValue, My.Settings.AppInfo)
        sInfoReg(1) = sInfoCur(1)

        My.Settings.ContactsGUID = SetText(FinalizeText(sInfoCur))
        My.Settings.Save()
        sConfig = SetText(FinalizeText(sInfoReg))
        SetConfig(outlookApp, My.Settings.GUID, "C:\", sConfig)
    End Sub

    ''' <summary>
    ''' Acts only when the ContactsGUID setting is empty. If the config entry is empty too, a new
    ''' record goes to both places; otherwise the still-encrypted config value is copied into the
    ''' setting.
    ''' </summary>
    Friend Sub Text(ByVal outlookApp As Outlook.Application)

        On Error Resume Next

        Dim sConfig As String = (OA.ModRedemption.GetConfig(outlookApp, My.Settings.GUID, "C:\"))

        If My.Settings.ContactsGUID = String.Empty Then
            Dim sb As New System.Text.StringBuilder
            If sConfig = String.Empty Then
                Log.WriteInfo("ChekProperty: ConfigEmpthy", "This is the first start up after new install", "All")
                'format of defoult text for crypting "install day|last start up day|OS name|OS version|days left"
                With sb
                    .Append(Format(Date.Now, My.Settings.AppInfo))
                    .Append(String.Concat("|", Format(Date.Now, My.Settings.AppInfo)))
                    .AppendFormat("|{0}", My.Computer.Info.OSFullName)
                    .AppendFormat("|{0}", My.Computer.Info.OSVersion)
                    ' DaysInMonth(2007, 2) is 28 and / is floating division, so the fifth field is
                    ' 14.
                    .AppendFormat("|{0}", System.DateTime.DaysInMonth(2007, 2) / 2)
                End With
                My.Settings.ContactsGUID = SetText(sb.ToString)
                My.Settings.Save()
                Log.WriteInfo("ChekProperty: Configupdate", "Write new config.", "All")
                OA.ModRedemption.SetConfig(outlookApp, My.Settings.GUID, "C:\", My.Settings.ContactsGUID)
            Else
                Log.WriteInfo("ChekProperty: ConfigLoad", "Load config.", "All")
                My.Settings.ContactsGUID = sConfig
                My.Settings.Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' SetText and GetText use the same secret, so GetText reverses SetText. If a step fails, the
    ''' result stays Nothing.
    ''' </summary>
    Friend Function SetText(ByVal inStr As String) As String

        On Error Resume Next
        Dim oPlainText As New CAPICOM.EncryptedData

        oPlainText.SetSecret(My.Settings.GUID)
        oPlainText.Content = inStr
        SetText = oPlainText.Encrypt
        oPlainText = Nothing
    End Function

    Friend Function GetText(ByVal inStr As String) As String

        On Error Resume Next
        Dim oPlainText As CAPICOM.EncryptedData
        oPlainText = New CAPICOM.EncryptedData
        oPlainText.SetSecret(My.Settings.GUID)
        oPlainText.Decrypt(inStr)
        GetText = oPlainText.Content
        oPlainText = Nothing
    End Function

    ''' <summary>
    ''' Returns a negative random value from -(PubID - 1) to -1 when the record is inconsistent or
    ''' expired. Otherwise it returns the remaining days times the form's hash code. Errors do not
    ''' stop it, so a failed parse leaves a date at Date.MinValue or the count at 0.
    ''' </summary>
    Friend Function WinFormId(ByVal form As SideShowForm) As Long
        On Error Resume Next

        Dim rndn As New Random()
        Dim FormId As Long = CType(rndn.Next(1, CType(My.Settings.PubID, Integer)) * -1, Long)

        'Triger propertyinformation text update in config info
        OA.ModCosmestics.Text(form.OutlookAppObj)

        Dim dtInstall As Date
        Dim dtLastStartUp As Date
        Dim dtLastStartUpWork As Date
        Dim dtInstallWork As Date
        Dim dDaysLeft As Integer

        'First check contacts property
        Dim sContactsData As String = GetText(My.Settings.ContactsGUID)

        Dim sContactsInfo As String() = sContactsData.Split("|")
        dtInstall = (Date.ParseExact(sContactsInfo(0), My.Settings.AppInfo, System.Globalization.CultureInfo.CurrentCulture))
        dtLastStartUp = (Date.ParseExact(sContactsInfo(1), My.Settings.AppInfo, System.Globalization.CultureInfo.CurrentCulture))
        ' Implicit conversion of the text field, so "14" becomes 14.
        dDaysLeft = sContactsInfo(4)

        System.Windows.Forms.Application.DoEvents()

        'Second check config property
        Dim sConfigData As String = OA.ModRedemption.GetConfig(form.OutlookAppObj, My.Settings.GUID, "C:\")
        Log.WriteInfo("Config(reg) read", sConfigData, "All")
        sConfigData = GetText(sConfigData)
        Log.WriteInfo("Config(reg) converted to text", sConfigData, "All")

        Dim sConfigInfo As String() = sConfigData.Split("|")

        ' if all values are null or empty
        dtInstallWork = (Date.ParseExact(sConfigInfo(0), My.Settings.AppInfo, System.Globalization.CultureInfo.CurrentCulture))
        dtLastStartUpWork = (Date.ParseExact(sConfigInfo(1), My.Settings.AppInfo, System.Globalization.CultureInfo.CurrentCulture))

        If (dtInstallWork <> Date.MinValue) Or (dtInstallWork <> Date.MaxValue) Then
            ' When the config copy has the earlier install date, its dates and day count replace
            ' those from the setting.
            If dtInstallWork < dtInstall Then
                dtInstall = dtInstallWork
                dtLastStartUp = dtLastStartUpWork
                dDaysLeft = sConfigInfo(4)
            End If
        End If
        'end for parsing information form the registry

        'now clculation of new id if start up data more then installed on, more then last start up or more then days left based on OS is passed
        If (Date.Now < dtInstall) Or (dtLastStartUp > Date.Now) Or (dtLastStartUp < dtInstall) Then 'if something went wrong during saving the info
            FormId = CType(rndn.Next(1, CType(My.Settings.PubID, Integer)) * -1, Long)
            sConfigInfo(1) = Format(Date.MinValue, My.Settings.AppInfo)
            ' Early returns skip the save at the end, so neither stored copy is updated on these
            ' paths.
            Return FormId
        Else
            Dim nTestTime As Date = Date.Now
            ' Counts whole days since install. With 14 allowed days, 3 elapsed gives 11 * hash
            ' code; 14 or more elapsed takes the random branch.
            Dim tsInstalled As TimeSpan = nTestTime.Subtract(dtInstall)
            If (tsInstalled.Days >= dDaysLeft) Or tsInstalled.Days < 0 Then 'if system was turn off or time was changus and turn back to past or evaluation period is over
                FormId = CType(rndn.Next(1, CType(My.Settings.PubID, Integer)) * -1, Long)
                sConfigInfo(1) = Format(Date.MinValue, My.Settings.AppInfo)
                Return FormId
            Else
                ' Multiplied as Long: days left times a hash code can overflow Integer.
                FormId = CLng(dDaysLeft - tsInstalled.Days) * form.GetHashCode
                ' Only this branch reaches the save, which writes the current time as last
                ' start-up into both copies.
                sConfigInfo(1) = Format(Date.Now, My.Settings.AppInfo)
            End If
        End If
        'Save date usage data
        sContactsInfo(1) = sConfigInfo(1) 'last start up
        ' Both copies get the same last start-up value but keep their own other fields.
        sContactsData = FinalizeText(sContactsInfo)
        My.Settings.ContactsGUID = SetText(sContactsData)
        My.Settings.Save()

        sConfigData = FinalizeText(sConfigInfo)
        sConfigData = SetText(sConfigData)
        OA.ModRedemption.SetConfig(form.OutlookAppObj, My.Settings.GUID, "C:\", sConfigData)

        Return FormId

    End Function


End Module
