''' <summary>
''' Stand-in for the eWeb SDK of the licence and purchase server, which can't be had here.
''' It always refuses: no serial validates or activates, a purchase answers unpaid and an update
''' check fails, each with a code that frmLicense handles.
''' </summary>
Public Class eWebSDK
    Public Const E_INVALID_SERIAL As Integer = 0
    Public Const E_NOT_ACTIVATED As Integer = -536543232
    Public Const E_INVALID_ACTIVATION_KEY As Integer = -536543231
    Public Const E_PURCHASE_FAILED As Integer = -536870908

    Public Function eWeb_ValidateSerialNumber(ByVal serialNumber As String, ByVal userName As String, ByVal extraData As String, ByVal publisherKey As String) As Integer
        Return E_INVALID_SERIAL
    End Function

    Public Function eWeb_ValidateActivation(ByVal publisherID As String, ByVal activationID As String, ByVal serialNumber As String) As Integer
        Return E_NOT_ACTIVATED
    End Function

    Public Function eWeb_ActivateSerialNumber(ByVal publisherID As String, ByVal activationID As String, ByVal serialNumber As String, ByVal askUser As Boolean) As Integer
        Return E_INVALID_ACTIVATION_KEY
    End Function

    Public Function eWeb_ManualActivateSerialNumber(ByVal publisherID As String, ByVal activationID As String, ByVal serialNumber As String, ByVal title As String, ByVal message As String) As Integer
        Return E_INVALID_ACTIVATION_KEY
    End Function

    Public Function eWeb_Purchase(ByVal webStoreID As String, ByVal skuID As String, ByVal previewID As String, ByVal layoutID As String, ByVal affiliateID As String, ByVal couponID As String, ByVal trackingID As String, ByVal activationID As String, ByVal extra As String, ByRef result As eWebResultData) As Integer
        result = New eWebResultData
        Return E_PURCHASE_FAILED
    End Function

    Public Function eWeb_CheckForUpdate(ByVal webStoreID As String, ByVal skuID As String, ByVal previewID As String, ByVal layoutID As String, ByVal affiliateID As String, ByVal couponID As String, ByVal trackingID As String, ByVal activationID As String, ByVal extra As String, ByRef result As eWebResultData) As Integer
        result = New eWebResultData
        Return E_PURCHASE_FAILED
    End Function
End Class

''' <summary>
''' Stand-in for the eWeb SDK's receipt: an unpaid purchase leaves it empty, with no order lines.
''' </summary>
Public Class eWebResultData
    Public Property OrderID As String = ""
    Public Property BillingFirstName As String = ""
    Public Property BillingLastName As String = ""
    Public Property BillingEmail As String = ""
    Public Property BillingCountry As String = ""
    Public Property BillingCompany As String = ""
    Public Property OrderLineCount As Integer = 0

    Public Function eWeb_GetOrderItemsByIndex(ByVal index As Integer, ByVal a As String, ByVal b As String, ByRef skuID As String, ByRef userName As String, ByRef serialNumber As String, ByRef extraData As String, ByVal c As String, ByRef orderDate As String, ByVal d As String) As Boolean
        Return False
    End Function
End Class
