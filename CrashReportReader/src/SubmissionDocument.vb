''' <summary>
''' What ImportBO records about one submitted crash document while it processes it, and posts to
''' CAS2 with PostDocumentResults. The default property holds the transmitter e-mail addresses 0-8.
''' </summary>
Public Class SubmissionDocument
    ''' <summary>
    ''' Declared with upper bound 8, so the array has nine slots. Each slot stays Nothing until the
    ''' default property assigns it. The array is created once with the object and is never resized.
    ''' </summary>
    Private _TransmitterEmailAddresses(8) As String

    Public Property DocumentID As Integer
    Public Property DocumentFilespec As String
    Public Property DocumentTypeCode As Integer
    Public Property DocumentContent As String
    Public Property DocumentProcessedDate As Date
    Public Property DocumentGenerationDate As Date
    Public Property LawEnforcementAgencyID As String
    Public Property ExpectedXMLSchema As String
    Public Property TransmitterID As String
    Public Property UnableToLoadFile As Boolean
    Public Property IsValidAgainstSchema As Boolean
    Public Property ProcessingException As Boolean
    Public Property HasTemporaryWarning As Boolean
    Public Property TestCaseIndicator As Boolean
    ''' <summary>
    ''' This is a Long, while typePreambleDocumentOptions holds OtherIndicators as an Integer, so
    ''' assigning from there widens without loss.
    ''' </summary>
    Public Property OtherIndicators As Long
    Public Property CountOfCasesInDocumentReported As Integer
    Public Property CountOfCasesInDocumentActual As Integer
    Public Property CountOfCasesAccepted As Integer
    Public Property CountOfCasesRejected As Integer
    Public Property CountOfValidationErrors As Integer
    Public Property CountOfValidationWarnings As Integer
    Public Property VendorSpecific As String

    ''' <summary>
    ''' Reads and writes a slot by position, so doc(2) = addr fills the third slot. An index below 0
    ''' or above 8 raises IndexOutOfRangeException from the array access.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As String
        Get
            Return _TransmitterEmailAddresses(Index)
        End Get
        Set(ByVal value As String)
            _TransmitterEmailAddresses(Index) = value
        End Set
    End Property
End Class
