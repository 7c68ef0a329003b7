Imports eWebControl

''' <summary>
''' Gates the application on licensing: it checks a stored serial number and online activation
''' through the eWeb SDK, falls back to a VBOLockIt trial check, and lets the user enter or buy a
''' serial. Registration details live under a LocalMachine registry key and are read and written
''' through the nested RegDetails structure, which the constructor builds around the one shared
''' eWebSDK instance. The constructor picks the activation ID, publisher key and SKU by build
''' version before anything validates, so isReg, Register and Buy all depend on it running first.
''' Closing the form ends the whole process unless registration validates or trial days remain.
''' </summary>
Public Class frmLicense
    'CODE BLOCK STARTS HERE_______________________________________________________________________
    'Code Block for Embedded eWeb Implementation
    '
#Region "Code Block for Embedded eWeb Implementation"
    '
    Private eWeb As eWebControl.eWebSDK
    ''' <summary>
    ''' Receipt object passed to eWeb_Purchase and eWeb_CheckForUpdate; after a successful purchase
    ''' Buy reads the billing fields and order lines from it.
    ''' </summary>
    Private eWebRD As eWebControl.eWebResultData

    'Registration Details for Perpetual License
    Private Const esPubID As String = "PUBLISHER_ID_PLACEHOLDER"
    'Note: All Products should use same PubID for ActvIDs to work. Clients will tie down to same account rather than defaulting to new accounts.
    '
    Private Const esPubKey_2500 As String = "PUBLISHER_KEY_2500_PLACEHOLDER"
    ''' <summary>
    ''' Publisher keys per edition: the constructor copies one into _esPubKey, and ValidateSN
    ''' switches to the 2500 key by itself for serials that start with GP250PC or GP250MC.
    ''' </summary>
    Private Const esPubKey_Cls As String = "PUBLISHER_KEY_CLS_PLACEHOLDER"
    Private Const esPubKey_Pro As String = "PUBLISHER_KEY_PRO_PLACEHOLDER"
    '
    Private Const esEmbWebStoreID As String = "WEBSTORE_ID_PLACEHOLDER"
    ''' <summary>
    ''' SKUs per edition, copied into _esSKUID by the constructor; its fallback branch also uses the
    ''' Cls SKU.
    ''' </summary>
    Private Const esSKUID_Cls As String = "SKU_ID_CLS_PLACEHOLDER" 'Check your account at www.esellerateweb.com
    Private Const esSKUID_Pro As String = "SKU_ID_PRO_PLACEHOLDER" 'Check your account at www.esellerateweb.com
    Private Const esPreviewID As String = ""
    '
    Private Const esActvID_2500 As String = "ACTIVATION_ID_2500_PLACEHOLDER"
    ''' <summary>
    ''' Activation IDs per edition, chosen by the constructor into _esActvID and used for activation
    ''' checks, activation and both store calls.
    ''' </summary>
    Private Const esActvID_Cls As String = "ACTIVATION_ID_CLS_PLACEHOLDER"
    Private Const esActvID_Pro As String = "ACTIVATION_ID_PRO_PLACEHOLDER"
    '
    Private Const esLayoutID As String = ""

    'Registration Details for Perpetual License - Read Only
    Private _esOrderID As String
    ''' <summary>
    ''' Buy fills the order ID, first and last name, email, country and company from the receipt;
    ''' the first and last names also supply the fallback user name for a purchased serial.
    ''' </summary>
    Private _esBillingFirstName As String
    Private _esBillingLastName As String
    Private _esBillingEmail As String
    Private _esBillingCountry As String
    Private _esBillingAddress1 As String
    Private _esBillingAddress2 As String
    Private _esBillingCity As String
    Private _esBillingState As String
    Private _esBillingZIP As String
    Private _esBillingPhone As String
    Private _esBillingCompany As String
    Private _esOrderLineCount As String
    ''' <summary>
    ''' Set once in the constructor from the build version and read by every validation, activation
    ''' and store call afterwards.
    ''' </summary>
    Private _esActvID As String
    Private _esPubKey As String
    Private _esSKUID As String
    '
    Private _tbSN_set() As TextBox
    Private _IsRegControls() As Control
    Private _IsNotRegControls() As Control
    Private _IsTrialControls() As Control
    Private _IsSplashScreen As Boolean
    '
    Private _bgColor, _fColor As Color 'Temporary variables.

    '
    '
    '
    'Structure for RegDetails.
    Private curRegDetails As RegDetails

    ''' <summary>
    ''' Wraps the registry-backed serial, user name and extra data plus the SDK checks on them;
    ''' every property reads or writes the 3.0 subkey directly, so nothing is cached between calls.
    ''' </summary>
    Private Structure RegDetails
        Private _eWeb As eWebControl.eWebSDK
        '
        Public Const EXTRADATA_TAG As String = "PromptVal"
        Public Const SN_TAG As String = "SerialNum"
        Public Const USERNAME_TAG As String = "RegisteredTo"
        Public Const SWATCHCODE_TAG As String = "SwatchCode"
        ''' <summary>
        ''' Points at the parent key opened without write access; each getter opens 3.0 below it,
        ''' while setters reopen the whole chain writable.
        ''' </summary>
        Public RootRegKey_ReadOnly As Microsoft.Win32.RegistryKey
        '
        '
        '
        Public Sub New(ByVal eWebSDK As eWebControl.eWebSDK)
            ' Each missing level down to 3.0 is created by reopening the chain with write access;
            ' creating keys under LocalMachine needs administrator rights, so any failure lands in
            ' the Catch, which shows a message and ends the process with End.
            _eWeb = eWebSDK
            Try
                If My.Computer.Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Dorvevio") Is Nothing Then
                    My.Computer.Registry.LocalMachine.OpenSubKey("Software", True).CreateSubKey("Dorvevio")
                End If
                '
                If My.Computer.Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Dorvevio").OpenSubKey("QuabeZa") Is Nothing Then
                    My.Computer.Registry.LocalMachine.OpenSubKey("Software", True).OpenSubKey("Dorvevio", True).CreateSubKey("QuabeZa")
                End If
                '
                If My.Computer.Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Dorvevio").OpenSubKey("QuabeZa").OpenSubKey("3.0") Is Nothing Then
                    My.Computer.Registry.LocalMachine.OpenSubKey("Software", True).OpenSubKey("Dorvevio", True).OpenSubKey("QuabeZa", True).CreateSubKey("3.0")
                End If
                '
                RootRegKey_ReadOnly = My.Computer.Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Dorvevio").OpenSubKey("QuabeZa")
                '
                If RootRegKey_ReadOnly.OpenSubKey("3.0").ValueCount = 0 Then
                    ' A fresh 3.0 key gets empty values so later getters return an empty string
                    ' rather than Nothing; ValidateSN reads SerialNum.Length, which would throw on
                    ' Nothing.
                    SerialNum = ""
                    UserName = ""
                    extraData = ""
                End If
            Catch ex As Exception
                MsgBox("Administrative Rights Required To Proceed." & vbCr & _
                       vbCr & _
                       "Purchase must be done in an account with Administrator rights." & vbCr & _
                       "Please contact us at support@vendor.example if you need" & vbCr & _
                       "further clarification. Thank you.", MsgBoxStyle.Critical, _
                       "QuabeZa - Administrative Rights Required.")
                End
            End Try
        End Sub

        ''' <summary>
        ''' Returns the SDK validation code, with 0 on any failure; callers treat any nonzero result
        ''' as valid. The publisher key and user name sent to the SDK depend on the serial prefix.
        ''' </summary>
        Public Function ValidateSN(ByVal PublisherKey As String) As Integer
            '
            Try
                Dim fiResult As Integer
                Dim LocalUserName As String = ""
                '
                If SerialNum.Length >= 10 Then
                    ' Only serials starting GP250PC or GP250MC pass the stored user name and the
                    ' 2500 key; all others, and serials shorter than 10 characters, validate with
                    ' an empty user name and the caller's key. Example: GP250MC000 followed by
                    ' more characters uses the 2500 key, the stored name and extraData copied from
                    ' the 2.5 key.
                    If SerialNum.Substring(0, 7) = "GP250PC" Or _
                       SerialNum.Substring(0, 7) = "GP250MC" Then
                        LocalUserName = UserName
                        PublisherKey = esPubKey_2500
                        If SerialNum.Substring(0, 10) = "GP250PC000" Or _
                           SerialNum.Substring(0, 10) = "GP250MC000" Then
                            'Replace extraData with old data, only if specific-layout produced old SNs
                            Dim OldSNKey As Microsoft.Win32.RegistryKey = RootRegKey_ReadOnly.OpenSubKey("2.5")
                            If OldSNKey Is Nothing = False Then
                                ' Assigning through the extraData property writes the old value
                                ' into the 3.0 key, so this needs administrator rights and the
                                ' value persists for later calls.
                                extraData = OldSNKey.GetValue(EXTRADATA_TAG)
                            Else
                                'Serial is 250GP000, either the registry for 2.5 was removed or narrow-down of serial detection has a flaw.
                                MsgBox("Your Serial Number needs to be upgraded. Kindly contact us at " & vbCr & _
                                       "support@vendor.example for prompt assistance. Thank you.", MsgBoxStyle.Exclamation, _
                                       "QuabeZa - Serial Number Expired.")
                                Return 0
                            End If
                        End If
                    Else
                        LocalUserName = ""
                    End If
                End If

                System.Console.WriteLine("Username: " & LocalUserName)
                System.Console.WriteLine("Serial: " & SerialNum)

                ''verify serial for specific-layout
                fiResult = _eWeb.eWeb_ValidateSerialNumber(SerialNum, LocalUserName, extraData, PublisherKey)

                Return fiResult
            Catch ex As Exception
                MsgBox("Error Validating Serial Number: " & vbCr & _
                       vbCr & _
                       ex.ToString(), MsgBoxStyle.Critical, _
                       "QuabeZa - Unknown Serial Number Error")
                ' Any exception, including a Nothing serial, is reported and counted as invalid.
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Activation counts as valid only for the one result code tested first; every other code,
        ''' and any exception, yields False.
        ''' </summary>
        Public Function ValidateActv(ByVal PublisherID As String, ByVal ActvID As String) As Boolean
            Try
                Dim fiResult As Integer = _eWeb.eWeb_ValidateActivation(PublisherID, ActvID, SerialNum)
                '
                If fiResult = 537198593 Then
                    Return True
                ElseIf fiResult = -536543232 Then
                    Return False
                Else
                    Return False
                End If
            Catch ex As Exception
                MsgBox("Error Validating Activation: " & vbCr & _
                       vbCr & _
                       ex.ToString(), MsgBoxStyle.Critical, _
                       "QuabeZa - Unknown Activation Error")
                Return False
            End Try
        End Function
        '
        '
        Public Property SerialNum() As String
            Get
                ' Read on every access; a missing 3.0 key throws inside the Try, is logged to the
                ' console and yields an empty string.
                Console.WriteLine("Getting SN from Registry...")
                '
                Try
                    Return RootRegKey_ReadOnly.OpenSubKey("3.0").GetValue(SN_TAG)
                Catch ex As Exception
                    Console.WriteLine(ex.ToString)
                    Return ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    ' Writes need administrator rights because the key is under LocalMachine;
                    ' without them the stored value is left unchanged and the user is told.
                    If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
                        My.Computer.Registry.LocalMachine.OpenSubKey("Software", True).OpenSubKey("Dorvevio", True). _
                               OpenSubKey("QuabeZa", True).OpenSubKey("3.0", True).SetValue(SN_TAG, value)
                    Else
                        MsgBox("Unable to write to System Registry. Administrative rights required.", _
                               MsgBoxStyle.Critical, "QuabeZa - System Registry Error")
                        Exit Property
                    End If
                Catch ex As Exception
                    MsgBox("Unable to write to System Registry.", MsgBoxStyle.Critical, _
                           "QuabeZa - System Registry Error")
                End Try
            End Set
        End Property
        Public Property UserName() As String
            Get
                Console.WriteLine("Getting UserName from Registry...")
                '
                Try
                    Console.Write(RootRegKey_ReadOnly.OpenSubKey("3.0").GetValue(USERNAME_TAG))
                    Return RootRegKey_ReadOnly.OpenSubKey("3.0").GetValue(USERNAME_TAG)
                Catch ex As Exception
                    Console.WriteLine(ex.ToString)
                    Return ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
                        My.Computer.Registry.LocalMachine.OpenSubKey("Software", True).OpenSubKey("Dorvevio", True). _
                               OpenSubKey("QuabeZa", True).OpenSubKey("3.0", True).SetValue(USERNAME_TAG, value)
                    Else
                        MsgBox("Unable to write to System Registry. Administrative rights required.", _
                               MsgBoxStyle.Critical, "QuabeZa - System Registry Error")
                        Exit Property
                    End If
                Catch ex As Exception
                    MsgBox("Unable to write to System Registry.", MsgBoxStyle.Critical, _
                           "QuabeZa - System Registry Error")
                End Try
            End Set
        End Property
        Public Property extraData() As String
            Get
                Console.WriteLine("Getting extraData from Registry...")
                '
                Try
                    Return RootRegKey_ReadOnly.OpenSubKey("3.0").GetValue(EXTRADATA_TAG)
                Catch ex As Exception
                    Console.WriteLine(ex.ToString)
                    Return ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
                        My.Computer.Registry.LocalMachine.OpenSubKey("Software", True).OpenSubKey("Dorvevio", True). _
                               OpenSubKey("QuabeZa", True).OpenSubKey("3.0", True).SetValue(EXTRADATA_TAG, value)
                    Else
                        MsgBox("Unable to write to System Registry. Administrative rights required.", _
                               MsgBoxStyle.Critical, "QuabeZa - System Registry Error")
                        Exit Property
                    End If
                Catch ex As Exception
                    MsgBox("Unable to write to System Registry.", MsgBoxStyle.Critical, _
                           "QuabeZa - System Registry Error")
                End Try
            End Set
        End Property
        '
        '
        Public ReadOnly Property SwatchEnabled() As Boolean
            Get
                Try
                    Dim SwatchCode As String
                    ' Enabled when the stored code equals the last four serial characters in
                    ' reverse order, e.g. a serial ending 7K2Q needs the code Q2K7. A serial
                    ' shorter than four characters makes Substring throw, which yields False.
                    SwatchCode = RootRegKey_ReadOnly.OpenSubKey("3.0").GetValue(SWATCHCODE_TAG)
                    Console.WriteLine("Code: " & SwatchCode)
                    '
                    If SwatchCode = (SerialNum.Substring(SerialNum.Length - 1, 1) & _
                                     SerialNum.Substring(SerialNum.Length - 2, 1) & _
                                     SerialNum.Substring(SerialNum.Length - 3, 1) & _
                                     SerialNum.Substring(SerialNum.Length - 4, 1)) Then
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Console.WriteLine(ex.ToString)
                    Return False
                End Try
            End Get
        End Property
        '
        '
    End Structure
    '
    '
    Public ReadOnly Property isReg() As Boolean
        Get
            Try
                ' And is not short-circuit here and mixes a Boolean with the Integer from
                ' ValidateSN: True converts to -1, so the result is nonzero, hence True, whenever
                ' activation is valid and ValidateSN returns nonzero. Both checks run, and each
                ' hits the SDK on every read of this property.
                If curRegDetails.ValidateActv(esPubID, _esActvID) And curRegDetails.ValidateSN(_esPubKey) Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                MsgBox("Unable to verify registration details automatically." & vbCr & vbCr & ex.ToString, _
                       MsgBoxStyle.Exclamation, "QuabeZa - Auto-verify Error.")
                Return False
            End Try
        End Get
    End Property
    '
    Public ReadOnly Property isTrial() As Integer
        Get
            '
            With VBOLockIt
                ' The VBOLockIt protection settings are reapplied on every read of isTrial, before
                ' the status query.
                .SetPath(System.Windows.Forms.Application.StartupPath)
                .Hidden = True
                .AntiDump()
                .EnhSoftIce()
                .AntiCode(True)
                .Events(True)
                .UseBios(1)
                .Visible = False
                .SetOrderButton(0)
            End With
            '
            Select Case VBOLockIt.GetTrialStatus
                ' Only the trial status returns a positive day count; file missing, expiry and all
                ' other statuses return -1. The form-closed handler ends the process when this
                ' value is zero or less, so a trial with 0 days left also ends.
                Case -1
                    'Trial
                    lbTrialNotice.Text = "Thank you for trying QuabeZa 3.0." & vbCr & vbCr & _
                                         VBOLockIt.DaysRemaining() & " day(s) left."
                    ' Also updates lbTrialNotice as a side effect, so reading isTrial changes the
                    ' form.
                    Return CInt(VBOLockIt.DaysRemaining())
                    '
                Case 0
                    'File Not Found
                    lbTrialNotice.Text = "License.dat  - File Not Found!"
                    Return -1
                    '
                Case 1
                    'Expired License
                    lbTrialNotice.Text = "Thank you for trying QuabeZa 3.0." & vbCr & vbCr & _
                                         "Trial has expired."
                    Return -1

                Case 2
                    'Invalid Components
                    Return -1
                Case 3
                    'Invalid Serial Number
                    Return -1
                Case 4
                    'Wrong Hardware
                    Return -1
                Case 5
                    'LockIt Initialization failed
                    Return -1
                Case Else
                    'Others
                    Return -1
            End Select
        End Get
    End Property
    '
    Public ReadOnly Property SwatchEnabled() As Boolean
        Get
            Return curRegDetails.SwatchEnabled
        End Get
    End Property
    '
    '
    Public Sub New(ByVal IsSplashScreen As Boolean)
        InitializeComponent() 'NOTE: Calls the original New().

        ' One SDK instance is shared with RegDetails, so validation, activation and purchase all
        ' go through the same object.
        eWeb = New eWebControl.eWebSDK
        ' Must come before the isReg call below; RegDetails' constructor also ends the process
        ' when the registry key cannot be created.
        curRegDetails = New RegDetails(eWeb)
        ' VER_DEFINED decides the edition; values other than the two listed use the 2500
        ' activation ID and key together with the Cls SKU.
        Select Case VER_DEFINED
            Case GP_Version.GPPRO1000
                _esActvID = esActvID_Pro : _esPubKey = esPubKey_Pro : _esSKUID = esSKUID_Pro
            Case GP_Version.GP3000
                _esActvID = esActvID_Cls : _esPubKey = esPubKey_Cls : _esSKUID = esSKUID_Cls
            Case Else
                _esActvID = esActvID_2500 : _esPubKey = esPubKey_2500 : _esSKUID = esSKUID_Cls
        End Select
        _tbSN_set = New TextBox() {tbSerialNum}
        _IsRegControls = New Control() {cmdRegister}
        _IsTrialControls = New Control() {lbTrialNotice, cmdTry}
        _IsNotRegControls = New Control() {lbUserName, tbUserName, lbSerialNumber, tbSerialNum, cmdOK, lbPurchaseNow}
        ' Starts in the trial view; the entry fields appear only after cmdRegister_Click.
        For Each c As Control In _IsNotRegControls
            c.Visible = False
        Next

        _IsSplashScreen = IsSplashScreen
        ' A registered splash screen closes itself after 2000 ms by routing the timer tick to
        ' cmdExit_Click; in every other case the user closes it with cmdExit.
        If isReg Then
            If IsSplashScreen Then
                Dim splashTimer As New Timer
                splashTimer.Interval = 2000
                AddHandler splashTimer.Tick, AddressOf cmdExit_Click
                splashTimer.Start()
            Else
                cmdExit.Visible = True
            End If
        Else
            cmdExit.Visible = True
        End If
    End Sub
    '
    Private Sub frmLicense_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
    End Sub
    '
    Private Function Register() As Boolean
        'Prompts the User for Serial Number and User input.
        Dim ISerial As String = tbSerialNum.Text
        '
        'Sanity Check
        ISerial = ISerial.Trim(" ")
        ' Trim removes only spaces around the serial; the user name is used untrimmed, so a name
        ' made of spaces passes this check.
        If tbUserName.Text = "" Or ISerial = "" Then
            MsgBox("Please enter User Name and Serial Number to proceed.", MsgBoxStyle.Exclamation, "QuabeZa - Details Required.")
            Return False
        Else
            Return Register(ISerial, tbUserName.Text, "", False)
        End If
    End Function
    ''' <summary>
    ''' Details are written to the registry before any check, so even an invalid entry replaces the
    ''' previously stored details.
    ''' </summary>
    Private Function Register(ByVal SNum As String, ByVal UName As String, ByVal ExData As String, ByVal ManualActv As Boolean) As Boolean
        '
        'Inserts RegInfo
        curRegDetails.SerialNum = SNum
        curRegDetails.UserName = UName
        curRegDetails.extraData = ExData
        '
        'Returns the validity of Serial Number, and attempts to perform Activation.
        If isReg Then
            '
            MsgBox("Thank you for registering QuabeZa!" & vbCr & vbCr & _
                   "Feel free to contact us anytime at feedback@vendor.example." & vbCr & _
                   "We would love to hear your comments and feedbacks.", MsgBoxStyle.Information, "QuabeZa - Registration Successful!")
            Return True
        End If
        '
        Do
            ' A nonzero result from ValidateSN counts as valid; when the existing activation
            ' already validates, no new activation is attempted.
            If curRegDetails.ValidateSN(_esPubKey) Then
                '
                'Serial Number is Valid, check Actv.
                If curRegDetails.ValidateActv(esPubID, _esActvID) Then
                    '
                    MsgBox("Thank you for registering QuabeZa!" & vbCr & vbCr & _
                           "Feel free to contact us anytime at feedback@vendor.example." & vbCr & _
                           "We would love to hear your comments and feedbacks.", MsgBoxStyle.Information, "QuabeZa - Registration Successful!")
                    Return True
                End If
                '
                '
                'Actv'n failed, so we'd try manual Actv.
                Dim eWeb_retVal As Integer
                ' ManualActv is False on the first call; the result code handled further down
                ' re-enters this function with it set to True.
                If ManualActv Then
                    eWeb_retVal = eWeb.eWeb_ManualActivateSerialNumber(esPubID, _esActvID, curRegDetails.SerialNum, "QuabeZa", _
                                                                       "Contact us at support@vendor.example for prompt assistance.")
                Else
                    eWeb_retVal = eWeb.eWeb_ActivateSerialNumber(esPubID, _esActvID, curRegDetails.SerialNum, True)
                End If
                ' Positive and zero results both count as success.
                If eWeb_retVal > 0 Then
                    '
                    'Successful Activation
                    MsgBox("Thank you for registering QuabeZa!" & vbCr & vbCr & _
                           "Feel free to contact us anytime at feedback@vendor.example." & vbCr & _
                           "We would love to hear your comments and feedbacks.", MsgBoxStyle.Information, _
                           "QuabeZa - Registration Successful!")
                    Return True
                Else
                    'Error or Free Product (which hasn't been purchased)
                    Select Case eWeb_retVal
                        Case 0
                            '
                            'Successful Activation
                            MsgBox("Thank you for registering QuabeZa!" & vbCr & vbCr & _
                                   "Feel free to contact us anytime at feedback@vendor.example." & vbCr & _
                                   "We would love to hear your comments and feedbacks.", MsgBoxStyle.Information, _
                                   "QuabeZa - Registration Successful!")
                            Return True
                        Case -536543228
                        Case -536543231
                            MsgBox("Invalid Activation Key. Please contact us at " & vbCr & vbCr & _
                                   "support@vendor.example for prompt assistance.", MsgBoxStyle.Exclamation, _
                                   "QuabeZa - Unable to Activate")
                            Exit Do
                        Case -536543226
                            MsgBox("Serial Number entered has been black-listed from further activation." & vbCr & vbCr & _
                                   "Please contact us at support@vendor.example for prompt assistance.", MsgBoxStyle.Critical, _
                                   "QuabeZa - Unable to Activate")
                            Exit Do
                        Case -536543224
                            MsgBox("Serial Number entered has met its activations limit allowed" & vbCr & _
                                   "for the number of license(s) purchased." & vbCr & vbCr & _
                                   "Please contact us at support@vendor.example for prompt assistance.", MsgBoxStyle.Critical, _
                                   "QuabeZa - Unable to Activate")
                            Exit Do
                        Case -536543220
                            ' This code leaves the loop and returns False without a message.
                            Exit Do
                        Case -536739837
                            ' Restarts registration through the manual activation path, writing
                            ' the same details to the registry again first.
                            Return Register(SNum, UName, ExData, True)
                        Case Else
                            MsgBox("[ACTIVATION ERROR] " & eWeb_retVal & vbCr & vbCr & _
                                   "Please try again. If error persists, please contact us at" & vbCr & _
                                   "support@vendor.example for prompt assistance. Thank you.", MsgBoxStyle.Exclamation, _
                                   "QuabeZa - Manual Activation")
                            Exit Do
                    End Select
                End If
            Else
                'Serial Number is not valid, try again.
                MsgBox("Registration Details entered are invalid. Please refer to your purchase receipt" & vbCr & _
                       "for the correct details, and try again." & vbCr & vbCr & _
                       "If problem persists, please contact us at support@vendor.example" & vbCr & _
                       " to verify your purchase details.", MsgBoxStyle.Exclamation, "QuabeZa - Invalid Registration Details")
                Exit Do
            End If
        Loop
        '
        Return False
    End Function
    '
    '
    Private Function Buy() As Boolean
        Console.WriteLine("Accessing eSellerate WebStore...")
        'The PurchaseSNAsync function allows users to purchase a Serial Number, and populates
        'and returns an eWebResultData with the results of the purchase. The results include neccessary information
        'about the purchase, such as the Serial Number that they purchased.  eWebRD will be
        'populated then all the fields associated with a receipt will be available to query.
        '
        'If user is using administrator account, Buy() can be executed. If not don't proceed.
        If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) = False Then
            ' Purchase is refused without administrator rights, since the purchased serial is then
            ' written to the LocalMachine key.
            MsgBox("Administrative Rights Required To Proceed." & vbCr & _
                      vbCr & _
                      "Purchase must be done in an account with Administrator rights." & vbCr & _
                      "Please contact us at support@vendor.example if you need" & vbCr & _
                      "further clarification. Thank you.", MsgBoxStyle.Critical, _
                      "QuabeZa - Administrative Rights Required.")
            Return False
        End If
        '
        Dim intResult As Integer = eWeb.eWeb_Purchase(esEmbWebStoreID, _esSKUID, "", "", "", "", "", _
                                                          _esActvID, "", eWebRD)
        '
        Select Case intResult
            ' Zero is the only result that reads the receipt; the purchased details are kept both
            ' in the fields and in the registry.
            Case 0
                '
                'Store eSellerate Receipt Info
                _esOrderID = eWebRD.OrderID
                _esBillingFirstName = eWebRD.BillingFirstName
                _esBillingLastName = eWebRD.BillingLastName
                _esBillingEmail = eWebRD.BillingEmail
                _esBillingCountry = eWebRD.BillingCountry
                _esBillingCompany = eWebRD.BillingCompany
                '
                'Parse for Serial Number
                Dim cpCurSN, cpUserName, cpOrderDate, cpESSKUID, cpExtraData As String 'Dummies
                cpESSKUID = ""
                cpCurSN = ""
                cpOrderDate = ""
                cpUserName = ""
                cpExtraData = ""
                '
                'start tracking the order line items in eWebRD.
                Dim OrderLineNum As Integer
                ' Returns on the first order line whether or not it could be read, so only that
                ' line's serial is stored; with no order lines the loop body never runs and Buy
                ' returns False.
                For OrderLineNum = 0 To eWebRD.OrderLineCount - 1
                    If eWebRD.eWeb_GetOrderItemsByIndex(OrderLineNum, "", "", _
                                                        cpESSKUID, cpUserName, cpCurSN, _
                                                        cpExtraData, "", cpOrderDate, "") Then
                        ' An empty licensee name falls back to the billing first and last names
                        ' joined by a space.
                        If cpUserName = "" Then cpUserName = _esBillingFirstName & " " & _esBillingLastName
                        'success to get SN
                        curRegDetails.SerialNum = cpCurSN
                        curRegDetails.UserName = cpUserName
                        curRegDetails.extraData = cpExtraData
                        '
                        Return True
                    Else
                        'nope unable to get SN. let Admin know.
                        MsgBox("[ERROR] Unable to retrieve SN from Server. Please contact us at" & vbCr & _
                               "sales@vendor.example with your Order ID and relevant purchase details" & vbCr & _
                               "for prompt assistance. Thank you.", MsgBoxStyle.Exclamation, _
                               "QuabeZa - Unknown SN")
                        Return False
                    End If
                Next OrderLineNum
            ' This result code shows a purchase error; every other nonzero code fails with no
            ' message.
            Case -536870908
                MsgBox("[ERROR] Purchase is not successful. Please contact us at" & vbCr & _
                       "sales@vendor.example for prompt assistance. Thank you.", MsgBoxStyle.Exclamation, _
                       "QuabeZa - Purchase Unsuccessful.")
                Return False
            Case Else
                'Purchase Failed.
                Return False
        End Select
        eWebRD = Nothing
        '
        Return False
    End Function
    '
    Private Sub CheckForUpdate()
        'The CheckForUpdateAsync function is used to check if a user can perform an intelligent
        'upgrade or needs to perform a purchase.
        'an intelligent upgrade (meaning you need to issue them a serial number update URL)
        '
        Dim intResult As Integer = eWeb.eWeb_CheckForUpdate(esEmbWebStoreID, _esSKUID, "", "", "", "", "", _
                                                                _esActvID, "", eWebRD)
        '
        Select Case intResult
            Case 1610612742
            Case 1610612743
            Case Else
                'Check for update failed.
        End Select
    End Sub
    '
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closing while unregistered ends the process unless the trial reports at least one day left;
    ''' isReg and isTrial are both recomputed here, so closing repeats the SDK checks and rewrites
    ''' lbTrialNotice.
    ''' </summary>
    Private Sub frmLicense_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Called after the Registration Form is closed. Decides if user should exit the application.
        If isReg Then
            Exit Sub
        Else
            If isTrial <= 0 Then End
        End If
    End Sub
    '
    Private Sub cmdTry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTry.Click
        Me.Close()
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The form stays open when registration fails so the user can correct the entry and retry.
        If Register() Then Me.Close()
    End Sub
    Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        ' Switches to entry mode by hiding the trial and register controls and showing the name
        ' and serial fields.
        Dim i As Integer
        For i = 0 To _IsTrialControls.Length - 1
            _IsTrialControls(i).Visible = False
        Next
        For i = 0 To _IsRegControls.Length - 1
            _IsRegControls(i).Visible = False
        Next
        For i = 0 To _IsNotRegControls.Length - 1
            _IsNotRegControls(i).Visible = True
        Next
    End Sub
    '
    Private Sub lbPurchaseNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbPurchaseNow.Click
        ' A successful purchase closes the form only when the stored details also validate;
        ' otherwise the exit button is shown so the user can leave.
        If Buy() Then
            If isReg Then Me.Close()
        End If
        '
        cmdExit.Visible = True
    End Sub
    '
    Private Sub frmLicense_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' A click anywhere closes the form only while cmdExit is hidden, which the constructor
        ' leaves in that state only for a registered splash screen.
        If Not cmdExit.Visible Then Me.Close()
    End Sub
    '
#End Region
End Class
'______________________________________________________________________________________________
'CODE BLOCK ENDS HERE_______________________________________________________________________
