''' <summary>
''' Defines the program's build-wide constants: naming strings, the manual file name, the version
''' text, contact and web strings, the activation grace period in days, and the dialog texts shown
''' for registration success and for connection, rights, serial-number and activation-key errors.
''' The GP_Version enum lists edition identifiers, and VER_DEFINED picks one of them as a
''' compile-time constant. NAME_MANUAL_PC is the file the Getting Started menu opens from the
''' startup folder, and WEB_PROGRAM is the address opened by Check for Updates. Multi-line messages
''' use vbCr breaks and are joined at compile time, so editing them changes only the displayed text.
''' </summary>
Friend Module modGlobalConst


    Public Enum GP_Version
        GP2500
        GP2510
        GP3000
        GPPRO1000
    End Enum

    Public Const NAME_COMPANY As String = "Dorvevio"
    Public Const NAME_COMPANY_FULL As String = NAME_COMPANY & " Pte Ltd"
    Public Const NAME_PROGRAM As String = "QuabeZa"

    Public Const NAME_MANUAL_PC As String = "gP3.0_User_Manual.pdf"

    Public Const VER_PROGRAM As String = "3.0"
    Public Const VER_DEFINED As GP_Version = GP_Version.GP3000

    Public Const EMAIL_SUPPORT As String = "support@colortool.example"
    Public Const EMAIL_SALES As String = "sales@colortool.example"
    Public Const EMAIL_FEEDBACK As String = "feedback@colortool.example"
    Public Const EMAIL_INFO As String = "info@colortool.example"

    Public Const WEB_PROGRAM As String = "http://www.colortool.example"

    Public Const DAYS_ACTVGRACE As Integer = 3

    Public Const msgRegistrationSuccessful As String = _
        "Thank you for registering QuabeZa!" & vbCr & vbCr & _
        "Feel free to contact us anytime at feedback@colortool.example." & vbCr & _
        "We would love to hear your comments and feedbacks."

    Public Const errConnectionFailed As String = _
        "[CONNECTION FAILED] Unable to connect to the internet." & vbCr & vbCr & _
        "Please make sure your computer is connected, and your firewall is" & vbCr & _
        "not blocking QuabeZa from accessing the internet." & vbCr & vbCr & _
        "For further assistance, contact support@colortool.example and we shall" & vbCr & _
        "get back to you as soon as possible."

    Public Const errNoAdministrativeRights As String = _
        "Administrative Rights Required To Proceed." & vbCr & vbCr & _
        "Purchase must be done in an account with Administrator rights." & vbCr & _
        "Please contact us at support@colortool.example if you need" & vbCr & _
        "further clarification. Thank you."


    Public Const errSNInvalid As String = _
       "Registration Details entered are invalid. Please refer to your purchase receipt" & vbCr & _
       "for the correct details, and try again." & vbCr & vbCr & _
       "If problem persists, please contact us at support@colortool.example" & vbCr & _
       " to verify your purchase details."

    Public Const errActvKeyInvalid As String = _
       "Invalid Activation Key. Please contact us at " & vbCr & vbCr & _
       "support@colortool.example for prompt assistance."


    Public Const errSNBlacklisted As String = _
        "Serial Number entered has been black-listed from further activation." & vbCr & vbCr & _
        "Please contact us at support@colortool.example for prompt assistance."

    Public Const errActvLimitMet As String = _
       "Serial Number entered has met its activations limit allowed" & vbCr & _
       "for the number of license(s) purchased." & vbCr & vbCr & _
       "Please contact us at support@colortool.example for prompt assistance."


End Module
