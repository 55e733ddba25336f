Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint
Imports System.ComponentModel

Public Class SelectRecommendations
    Implements IReportDataEntry

    Private _report As AdvisoryReportData
    Private _cipData As CIPAdvisoryReport
    Private _payback As PaybackGroup

    'Collections of recommendations which are available for the user to select from.
    'The Recommendations are seperated into two collections, so that they can be correctly displayed.
    Private _availableRecommendations As BindingList(Of CIPRecommendation)

    'Collection of recommendations which are already included on the Advisory Report, for the selected payback group.
    'This collection should always contain the same items as the bsRecommendations.DataSource
    Private _includedRecommendations As BindingList(Of CIPRecommendation)

    Public Property Report As AdvisoryReportData Implements IReportDataEntry.Report
        Get
            Return _report
        End Get
        Set(ByVal value As AdvisoryReportData)
            _report = value
        End Set
    End Property

    Public Property CIPData As CIPAdvisoryReport
        Get
            Return _cipData
        End Get
        Set(ByVal value As CIPAdvisoryReport)
            _cipData = value
        End Set
    End Property

    Public Property Payback As PaybackGroup
        Get
            Return _payback
        End Get
        Set(ByVal value As PaybackGroup)
            _payback = value
        End Set
    End Property

    ''' <summary>
    ''' Report, CIPData and Payback must be set before this is called. Setting them alone does
    ''' not rebind the grids.
    ''' </summary>
    Public Sub UpdateBindings() Implements IReportDataEntry.UpdateBindings

        If Me.ParentForm Is Nothing Then
            Exit Sub
        End If

        ' This cast assumes the host form is an AdvisoryReportEntryForm.
        Dim responses As BindingList(Of QuestionResponse) = DirectCast(Me.ParentForm, AdvisoryReportEntryForm).GetCurrentResponses()

        'Instantiate the original collections:
        _availableRecommendations = Me.SortRecommendationList(_cipData.GetAvailableRecommendations(responses, _payback))    'List of available recommendations from CIP given the payback category and current question responses.
        ' This starts empty and is filled only from rows already on the report.
        _includedRecommendations = New BindingList(Of CIPRecommendation) 'Which will be updated with any current used recommendations thereafter.

        bsAvailable.DataSource = _availableRecommendations

        Select Case _payback

            Case PaybackGroup.LongTerm
                bsRecommendations.DataSource = _report.LongTermRecommendations
                grpRecommendations.Text = "Long Term Payback Recommendations"

            Case PaybackGroup.MediumTerm
                bsRecommendations.DataSource = _report.MediumTermRecommendations
                grpRecommendations.Text = "Medium Term Payback Recommendations"

            Case PaybackGroup.ShortTerm
                bsRecommendations.DataSource = _report.ShortTermRecommendations
                grpRecommendations.Text = "Short Term Payback Recommendations"

        End Select

        'Now update the Available and included recommendation collections since the advisor may have already removed items from the available collection earlier.

        For Each rec As Recommendation In bsRecommendations.Cast(Of Recommendation)().ToList()

            Dim cipMatch As CIPRecommendation = Nothing

            For Each cipRec In _availableRecommendations

                If rec.Reference = cipRec.Reference Then
                    cipMatch = cipRec
                    Exit For
                End If

            Next

            ' A report row whose Reference is not in the current available list is dropped
            ' from the report. A matched row moves its entry from the available list to the
            ' included list.
            If cipMatch Is Nothing Then
                bsRecommendations.Remove(rec)
            Else
                _availableRecommendations.Remove(cipMatch)
                _includedRecommendations.Add(cipMatch)
            End If

        Next

    End Sub

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IReportDataEntry.PerformValidation

        'No validation required at this stage.

    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        'Ensure valid data is current before performing anything.
        If bsAvailable.Current Is Nothing Then
            Exit Sub
        End If

        ' This count stands in for the number of rows on the report, so every add and remove
        ' must change both lists together.
        If _includedRecommendations.Count >= GetMaximumRecordCount() Then
            MessageBox.Show(String.Format("A maximum of {0} may be included for this payback category.", GetMaximumRecordCount()), "Unable to add", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim cipRec As CIPRecommendation = DirectCast(bsAvailable.Current, CIPRecommendation)
        Dim rec As New Recommendation(cipRec)

        bsRecommendations.Add(rec)
        ' This focuses the row just added.
        bsRecommendations.MoveLast()

        _availableRecommendations.Remove(cipRec)
        _includedRecommendations.Add(cipRec)

    End Sub

    ''' <summary>
    ''' For a PaybackGroup not listed, this returns 0, so Add always refuses and Auto Pick adds
    ''' nothing.
    ''' </summary>
    Private Function GetMaximumRecordCount() As Integer

        Select Case _payback

            Case PaybackGroup.ShortTerm
                Return 15

            Case PaybackGroup.MediumTerm
                Return 10

            Case PaybackGroup.LongTerm
                Return 5

        End Select

    End Function

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click


        If bsRecommendations.Current Is Nothing Then
            Exit Sub
        End If

        Dim rec As Recommendation = DirectCast(bsRecommendations.Current, Recommendation)

        'First get the corresponding cip recommendation object:
        Dim cipRec As CIPRecommendation = Nothing

        ' The report row and the available entry are matched by Reference, not by object
        ' identity.
        For Each seRec In _includedRecommendations
            If seRec.Reference = rec.Reference Then
                cipRec = seRec
                Exit For
            End If
        Next

        'Now Move the Item from one list to the other:
        Me.AddSortedItem(_availableRecommendations, cipRec)
        _includedRecommendations.Remove(cipRec)

        'Now remove from the binding list:
        bsRecommendations.Remove(rec)

    End Sub

    Private Sub btnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click

        'We want to return any included recommendations to the _availableRecommendations list.
        bsRecommendations.Clear()

        'Move items from included to available list. This is to ensure any manually added or ordered items are sorted back into 
        'their original positions.
        For Each inc As CIPRecommendation In _includedRecommendations
            ' Re-inserting each item in sorted order puts it back where it would sit
            ' originally, whatever order it was added in.
            Me.AddSortedItem(_availableRecommendations, inc)
        Next

        'Empty the Included list:
        _includedRecommendations.Clear()

        'Now pick the max available recommendations: Which should be ordered by default:
        For i As Integer = 0 To GetMaximumRecordCount() - 1

            If i >= _availableRecommendations.Count Then
                Exit For
            End If

            ' Index i stays lined up with the available list because nothing is removed from
            ' it until the loop below.
            Dim rec As New Recommendation(_availableRecommendations(i))

            bsRecommendations.Add(rec)
            _includedRecommendations.Add(_availableRecommendations(i))

        Next

        'Now remove the items from the available list and add to include list.
        For Each cipRec In _includedRecommendations
            ' Removal happens only after the picking loop, since removing inside it would
            ' shift the indexes being read.
            _availableRecommendations.Remove(cipRec)
        Next

    End Sub

    ''' <summary>
    ''' This returns a new list and leaves recList as it is. Items with equal PaybackYears come
    ''' out in the reverse of their input order.
    ''' </summary>
    Public Function SortRecommendationList(ByVal recList As BindingList(Of CIPRecommendation)) As BindingList(Of CIPRecommendation)

        Dim ret As New BindingList(Of CIPRecommendation)

        For Each rec In recList
            AddSortedItem(ret, rec)
        Next

        Return ret

    End Function

    Private Sub AddSortedItem(ByVal sortedList As BindingList(Of CIPRecommendation), ByVal item As CIPRecommendation)

        If sortedList.Count = 0 Then
            sortedList.Add(item)
            Exit Sub
        End If

        Dim itemAdded As Boolean = False

        For i As Integer = 0 To sortedList.Count - 1

            ' The insert goes before the first item whose PaybackYears is less than or equal
            ' to the new item's, so the list runs from the highest PaybackYears to the lowest.
            ' Inserting 4 into [5, 3, 1] gives [5, 4, 3, 1]. An item that ties goes in front
            ' of its equals.
            If sortedList(i).PaybackYears <= item.PaybackYears Then
                itemAdded = True
                sortedList.Insert(i, item)
                Exit For
            End If

        Next

        If Not itemAdded Then
            sortedList.Add(item)
        End If

    End Sub

End Class
