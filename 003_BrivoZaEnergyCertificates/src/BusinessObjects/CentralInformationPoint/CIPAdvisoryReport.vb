' Holds the reference catalogue of sections, questions and answers, together with the
' recommendations they can lead to, and works out which recommendations apply to a set of
' responses. Each call rebuilds dictionaries keyed by answer and recommendation references, then
' follows each selected answer to its recommendation codes; the payback overload filters that
' result. Sections and Recommendations must both be set before these lookups run, and references
' must be unique within each dictionary, because Dictionary.Add rejects duplicates.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports System.Xml.Serialization

Namespace BusinessObjects.CentralInformationPoint

    Public Class CIPAdvisoryReport

        ' Constructors
        Public Sub New()

        End Sub

        Private _sections As BindingList(Of CIPSection)
        Public Property Sections() As BindingList(Of CIPSection)
            Get
                Return _sections
            End Get
            Set(ByVal value As BindingList(Of CIPSection))
                _sections = value
            End Set
        End Property

        Private _recommendations As BindingList(Of CIPRecommendation)
        Public Property Recommendations() As BindingList(Of CIPRecommendation)
            Get
                Return _recommendations
            End Get
            Set(ByVal value As BindingList(Of CIPRecommendation))
                _recommendations = value
            End Set
        End Property

        ''' <summary>
        ''' Keeps the order of the unfiltered result and drops recommendations in other payback
        ''' groups; an empty list is returned if none match.
        ''' </summary>
        Public Function GetAvailableRecommendations(ByVal answers As BindingList(Of QuestionResponse), ByVal payback As PaybackGroup) As BindingList(Of CIPRecommendation)
            ' Filter list by payback period
            Dim recommendationList As BindingList(Of CIPRecommendation) = GetAvailableRecommendations(answers)
            Dim filteredList As New BindingList(Of CIPRecommendation)
            For Each rec As CIPRecommendation In recommendationList
                If rec.PaybackGroup = payback Then
                    filteredList.Add(rec)
                End If
            Next
            Return filteredList
        End Function

        Public Function GetAvailableRecommendations(ByVal answers As BindingList(Of QuestionResponse)) As BindingList(Of CIPRecommendation)

            ' Rebuilt on every call, so changes to Sections or Recommendations take effect without
            ' any refresh.
            Dim answersTable As Dictionary(Of String, CIPAnswer) = BuildAnswerReferenceTable()
            Dim recsTable As Dictionary(Of String, CIPRecommendation) = BuildRecommendationReferenceTable()

            Dim result As New BindingList(Of CIPRecommendation)

            ' List of all questions being answered
            For Each response As QuestionResponse In answers

                ' List of all answers selected for each question
                For Each selectedAnswer As String In response.SelectedAnswers

                    ' Find Answer record
                    If answersTable.ContainsKey(selectedAnswer) Then

                        ' Selected answers and recommendation codes with no catalogue entry are
                        ' skipped without error.
                        Dim cipAnswer As CIPAnswer = answersTable(selectedAnswer)

                        ' Does answer contain recommendation codes?
                        For Each recCode As String In cipAnswer.RecommendationCodes

                            ' Find Recommendation record
                            If recsTable.ContainsKey(recCode) Then
                                Dim cipRec As CIPRecommendation = recsTable(recCode)
                                ' Several answers can point to the same recommendation, but it is
                                ' added only once, at its first appearance: answers carrying codes
                                ' R1, R2 and R2, R3 yield R1, R2, R3.
                                If Not result.Contains(cipRec) Then
                                    result.Add(cipRec)
                                End If
                            End If
                        Next

                    End If
                Next

            Next

            Return result

        End Function

        Private Function BuildAnswerReferenceTable() As Dictionary(Of String, CIPAnswer)
            Dim result As New Dictionary(Of String, CIPAnswer)
            For Each sect As CIPSection In _sections
                For Each quest As CIPQuestion In sect.Questions
                    For Each answer As CIPAnswer In quest.Answers
                        ' Throws if two answers anywhere in the catalogue share a reference.
                        result.Add(answer.Reference, answer)
                    Next
                Next
            Next
            Return result
        End Function

        Private Function BuildRecommendationReferenceTable() As Dictionary(Of String, CIPRecommendation)
            Dim result As New Dictionary(Of String, CIPRecommendation)
            For Each rec As CIPRecommendation In _recommendations
                ' Throws if two recommendations share a reference.
                result.Add(rec.Reference, rec)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Scans every section in order and returns the first question whose Reference matches, or
        ''' Nothing if none does.
        ''' </summary>
        Public Function GetQuestion(ByVal reference As String) As CIPQuestion
            For Each section As CIPSection In _sections
                For Each quest As CIPQuestion In section.Questions
                    If quest.Reference = reference Then
                        Return quest
                    End If
                Next
            Next
            Return Nothing
        End Function
    End Class

End Namespace
