' Holds one stored advisory report for a building: its identifying fields, its status and the
' report content kept as an XML string. LoadAdvisoryReport turns that string into an
' AdvisoryReportData and runs the version, parent, line-ending and question-code passes on it,
' plus the upgrade for reports not yet submitted. The caller edits that object, uses RequiresSave
' to ask whether its serialized form now differs from the stored string, and calls
' SaveAdvisoryReport to replace the string. Property setters feed BusinessObject's change
' tracking, while SaveAdvisoryReport writes the field directly.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace BusinessObjects

    Public Class AdvisoryReportRecord
        Inherits BusinessObject

        Private _buildingId As Integer
        Private _nominatedDate As Date
        Private _status As CertificateStatus
        Private _savedReportData As String
        Private _reportReferenceNumber As String
        ''' <summary>
        ''' Selects a one-year validity instead of seven years in ExpiryDate.
        ''' </summary>
        Private _isTransitional As Boolean

        Public Sub New()

        End Sub

        Public Property BuildingId() As Integer
            Get
                Return _buildingId
            End Get
            Set(ByVal value As Integer)
                ' Assigning the current value does nothing, so it neither raises PropertyChanged
                ' nor marks the record dirty; the other setters here follow the same rule.
                If _buildingId <> value Then
                    _buildingId = value
                    OnPropertyChanged("BuildingId")
                End If
            End Set
        End Property

        Public Property NominatedDate() As Date
            Get
                Return _nominatedDate
            End Get
            Set(ByVal value As Date)
                If _nominatedDate <> value Then
                    _nominatedDate = value
                    OnPropertyChanged("NominatedDate")
                End If
            End Set
        End Property

        Public Property Status() As CertificateStatus
            Get
                Return _status
            End Get
            Set(ByVal value As CertificateStatus)
                If _status <> value Then
                    _status = value
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property

        Public Property SavedReportData() As String
            Get
                Return _savedReportData
            End Get
            Set(ByVal value As String)
                ' VB string comparison treats Nothing and an empty string as equal, so switching
                ' between them raises no change.
                If _savedReportData <> value Then
                    _savedReportData = value
                    OnPropertyChanged("SavedReportData")
                End If
            End Set
        End Property

        Public Property ReportReferenceNumber() As String
            Get
                Return _reportReferenceNumber
            End Get
            Set(ByVal value As String)
                If _reportReferenceNumber <> value Then
                    _reportReferenceNumber = value
                    OnPropertyChanged("ReportReferenceNumber")
                End If
            End Set
        End Property

        Public Property IsTransitional() As Boolean
            Get
                Return _isTransitional
            End Get
            Set(ByVal value As Boolean)
                If _isTransitional <> value Then
                    _isTransitional = value
                    OnPropertyChanged("IsTransitional")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Validity ends the day before the anniversary: a nominated date of 1 March gives the last
        ''' day of February one year later when transitional, and seven years later otherwise. A 29
        ''' February start lands on 27 February, because AddYears first moves it to the 28th.
        ''' </summary>
        Public ReadOnly Property ExpiryDate() As Date
            Get
                If _isTransitional Then
                    Return _nominatedDate.AddYears(1).AddDays(-1)
                Else
                    Return _nominatedDate.AddYears(7).AddDays(-1)
                End If
            End Get
        End Property

        Public Function LoadAdvisoryReport(ByVal cipDao As ICentralInformationPointDAO) As AdvisoryReportData
            ' SavedReportData must hold XML in the form SaveAdvisoryReport writes; StringReader
            ' rejects Nothing.
            Dim sr As New StringReader(_savedReportData)
            Dim xs As New XmlSerializer(GetType(AdvisoryReportData))

            Dim data As AdvisoryReportData = CType(xs.Deserialize(sr), AdvisoryReportData)
            ' The data-access object is attached before the version, parent and code passes below
            ' run.
            data.CentralInformationPointDAO = cipDao
            data.CheckVersion()
            data.ResetParents()
            sr.Close()

            ' Update line endings for TextBox within control
            data.SummaryData.Renewables = data.SummaryData.Renewables.Replace(vbLf, vbCrLf)
            ' XML parsing normalizes stored line breaks to LF, so they are widened back to CRLF
            ' for multi-line text boxes.
            data.SummaryData.Seperables = data.SummaryData.Seperables.Replace(vbLf, vbCrLf)

            ' Runs before the upgrade, so the upgrade works on corrected question codes.
            data.FixBadQuestionCodes()

            ' Upgrade to latest version, unless report has already been submitted
            If Status <> CertificateStatus.Submitted Then
                data.UpgradeToLatestVersion()
            End If

            Return data
        End Function

        ''' <summary>
        ''' Serializes the same way SaveAdvisoryReport does and compares ordinally, so any character
        ''' difference, whitespace included, counts as a change; straight after saving the same data
        ''' it returns False. If LoadAdvisoryReport altered the data, for example by upgrading it,
        ''' that also shows up here as a needed save.
        ''' </summary>
        Public Function RequiresSave(ByVal data As AdvisoryReportData) As Boolean
            ' Check if report data has been modified
            Dim xs As New XmlSerializer(GetType(AdvisoryReportData))
            Dim sb As New StringBuilder
            Dim sw As New StringWriter(sb)
            xs.Serialize(sw, data)
            sw.Close()
            Dim str As String = sb.ToString

            Return String.CompareOrdinal(_savedReportData, str) <> 0
        End Function

        ''' <summary>
        ''' Writes the field directly rather than through SavedReportData, so no PropertyChanged is
        ''' raised and the dirty flag is left as it was; only the in-memory string is updated.
        ''' </summary>
        Public Sub SaveAdvisoryReport(ByVal data As AdvisoryReportData)
            Dim xs As New XmlSerializer(GetType(AdvisoryReportData))
            Dim sb As New StringBuilder
            Dim sw As New StringWriter(sb)
            xs.Serialize(sw, data)
            sw.Close()
            _savedReportData = sb.ToString
        End Sub

    End Class

End Namespace
