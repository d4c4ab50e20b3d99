''' <summary>
''' Each code is an instance field, not a constant, so a caller needs an instance of this class to
''' read any of them. Each group starts at its own base (0, 10, 30, 40, 50, 60, 70, 100, 200), so
''' the range a returned number falls in tells which group it belongs to.
''' </summary>
Public Class clsSMSConstants
    '******************************************************************
    'ActiveX Constants
    'Unicode.  Use when sending from, or receiving, non US native languages
    Public asUNICODE_OFF As Integer = 0
    ''' <summary>
    ''' Only 0 and 1 are named here, and nothing in this class rejects any other value.
    ''' </summary>
    Public asUNICODE_ON As Integer = 1

    'Message type.  Use when sending messages.  This defines message format
    Public asMESSAGE_GSM As Integer = 0
    ''' <summary>
    ''' These values overlap with other groups; for example, 1 is also asUNICODE_ON and
    ''' asPROVIDER_TYPE_TAP_DEFAULT. A bare number only has a meaning next to the property or event
    ''' it was used with.
    ''' </summary>
    Public asMESSAGE_PROVIDER As Integer = 1
    Public asMESSAGE_PAGER As Integer = 2

    'Provider format type.  Use when setting out provider protocol
    Public asPROVIDER_TYPE_UCP As Integer = 0
    Public asPROVIDER_TYPE_TAP_DEFAULT As Integer = 1
    Public asPROVIDER_TYPE_TAP_NOLF As Integer = 2
    Public asPROVIDER_TYPE_TAP_NOEOT As Integer = 3

    'DataFormat.  Use in COMMOUTPUT event, for raw data testing
    Public asDATAFORMAT_DEFAULT As Integer = 0
    Public asDATAFORMAT_8N1 As Integer = 1
    Public asDATAFORMAT_7E1 As Integer = 2

    'Return codes.  When sending, check for ERR_SUCCESS. All other codes indicate an error
    Public asERR_SUCCESS As Integer = 0
    ''' <summary>
    ''' Codes 1 to 3 concern licensing, 10 the provider, 30 to 33 the sender, recipient and message,
    ''' and 40 and 41 receiving.
    ''' </summary>
    Public asERR_EVALUATIONEXPIRED As Integer = 1
    Public asERR_INVALIDLICENSE As Integer = 2
    Public asERR_RECEIVENOTLICENSED As Integer = 3
    Public asERR_INVALIDPROVIDER As Integer = 10
    Public asERR_INVALIDSENDER As Integer = 30
    Public asERR_INVALIDRECIPIENT As Integer = 31
    Public asERR_INVALIDMESSAGE As Integer = 32
    Public asERR_MESSAGETOOLONG As Integer = 33
    Public asERR_ISRECEIVING As Integer = 40
    Public asERR_CANTRECEIVE As Integer = 41

    'Modem response strings.  Modem adaptor failed to receive proper result from modem
    Public asERR_MODEMRESPONSE_NONE As Integer = 50
    ''' <summary>
    ''' The modem reply codes 50 to 56 are separate from the port failures at 100 and up, so a modem
    ''' that answered badly can be told apart from a port that never opened.
    ''' </summary>
    Public asERR_MODEMRESPONSE_UNEXPECTED As Integer = 51
    Public asERR_MODEMRESPONSE_ERROR As Integer = 52
    Public asERR_MODEMRESPONSE_NODIALTONE As Integer = 53
    Public asERR_MODEMRESPONSE_NOCARRIER As Integer = 54
    Public asERR_MODEMRESPONSE_NOANSWER As Integer = 55
    Public asERR_MODEMRESPONSE_BUSY As Integer = 56

    'UCP Provider Related Error.
    Public asERR_UCP_INVALIDPROVIDER As Integer = 60
    ''' <summary>
    ''' The UCP codes 60 to 63 and the TAP codes 70 to 74 below are only meaningful when the
    ''' matching provider type was chosen.
    ''' </summary>
    Public asERR_UCP_NORESPONSEFROMPROVIDER As Integer = 61
    Public asERR_UCP_PROVIDERSYNTAXERROR As Integer = 62
    Public asERR_UCP_PROVIDERNACK As Integer = 63

    'TAP Provider Related Error
    Public asERR_TAPPHACEC_IDENTIFACKFAILED As Integer = 70
    Public asERR_TAPPHASEC_INVALIDPAGERNUMBER As Integer = 71
    Public asERR_TAPPHASEC_NOMESSAGETOTHISPAGE As Integer = 72
    Public asERR_TAPPHASEC_INVALIDMESSAGE As Integer = 73
    Public asERR_TAPPHASEC_TRANSACTIONACKNOTRECEIVED As Integer = 74

    'Communication error from CommCtrl.
    Public asCOMMERR_GENERICERROR As Integer = 100
    ''' <summary>
    ''' The port codes run without a gap from 100 to 113.
    ''' </summary>
    Public asCOMMERR_INVALIDPARAM As Integer = 101
    Public asCOMMERR_INVALIDPORT As Integer = 102
    Public asCOMMERR_PORTALREADYOPENED As Integer = 103
    Public asCOMMERR_OPENPORTFAILED As Integer = 104
    Public asCOMMERR_INITIALIZEPORTFAILED As Integer = 105
    Public asCOMMERR_WRITEPORTFAILED As Integer = 106
    Public asCOMMERR_WRITEPORTDIRECTFAILED As Integer = 107
    Public asCOMMERR_READPORTFAILED As Integer = 108
    Public asCOMMERR_GETCOMSTATEFAILED As Integer = 109
    Public asCOMMERR_SETCOMSTATEFAILED As Integer = 110
    Public asCOMMERR_PURGECOMFAILED As Integer = 111
    Public asCOMMERR_TIMEOUT As Integer = 112
    Public asCOMMERR_COMMANDNOTSUPPORTED As Integer = 113

    'TAPI error from TAPICtrl
    Public asTAPIERR_CANTINITIALIZE As Integer = 200
    ''' <summary>
    ''' The TAPI codes 200 to 202 are the highest defined. Nothing in the class maps a number back
    ''' to its name, so a lookup has to compare against each field.
    ''' </summary>
    Public asTAPIERR_CANTSELECTDEVICE As Integer = 201
    Public asTAPIERR_CANTOPENDEVICE As Integer = 202
End Class
