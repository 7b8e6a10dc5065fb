Imports System.IO
Imports System.Threading
Imports System.Xml.Schema

''' <summary>
''' Validates a loaded crash document against the schema file on the local disk. Nothing is loaded
''' from the network: the schema set and the document reader have no resolver.
''' </summary>
Public Class SchemaValidator

    Public Structure SchemaValidationResults
        Public SchemaValidationErrorsWereRaised As Boolean
        Public SchemaValidationWarningsWereRaised As Boolean
        Public ViolationDetails As String
    End Structure

    Private _Results As SchemaValidationResults

    ''' <summary>
    ''' Pauses for the given seconds, then validates the document's current XML. The document is
    ''' written out indented (one element per line, as XmlDocument.Save writes it) and read back,
    ''' so each error and warning carries a line and position in that text.
    ''' </summary>
    Public Function ValidateSchema(ByVal xmlDocument As XmlDocument, ByVal schemaNamespace As String, ByVal localXsdFilespec As String, ByVal secondsOfSleep As Single) As SchemaValidationResults
        _Results = New SchemaValidationResults With {.ViolationDetails = String.Empty}
        If secondsOfSleep > 0 Then Thread.Sleep(CInt(secondsOfSleep * 1000))

        Dim schemas As New XmlSchemaSet()
        schemas.XmlResolver = Nothing
        Using schemaReader As XmlReader = XmlReader.Create(localXsdFilespec)
            schemas.Add(schemaNamespace, schemaReader)
        End Using

        Dim settings As New XmlReaderSettings()
        settings.XmlResolver = Nothing
        settings.ValidationType = ValidationType.Schema
        settings.ValidationFlags = settings.ValidationFlags Or XmlSchemaValidationFlags.ReportValidationWarnings
        settings.Schemas = schemas
        AddHandler settings.ValidationEventHandler, AddressOf ValidationEventHandler

        Dim xmlText As New StringWriter()
        xmlDocument.Save(xmlText)
        Using reader As XmlReader = XmlReader.Create(New StringReader(xmlText.ToString()), settings)
            While reader.Read()
            End While
        End Using
        Return _Results
    End Function

    Private Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)
        Dim strPlace As String = "(Line " & e.Exception.LineNumber & ", Position " & e.Exception.LinePosition & "): " & e.Message
        If e.Severity = XmlSeverityType.Error Then
            _Results.SchemaValidationErrorsWereRaised = True
            _Results.ViolationDetails = _Results.ViolationDetails & vbCrLf & "* Error " & strPlace
        Else
            _Results.SchemaValidationWarningsWereRaised = True
            _Results.ViolationDetails = _Results.ViolationDetails & vbCrLf & "* Warning " & strPlace
        End If
    End Sub

End Class
