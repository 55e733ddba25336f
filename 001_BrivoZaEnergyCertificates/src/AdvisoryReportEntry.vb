Imports System.Collections.ObjectModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

''' <summary>
''' One panel per CIP section. Question controls are rebuilt from the section, and their enablement
''' is recomputed after every answer that can switch other questions on or off.
''' </summary>
Public Class AdvisoryReportEntry
    Implements IReportDataEntry

    Private _report As AdvisoryReportData
    Private _section As CIPSection

    Public Event SectionSelectionChanged As EventHandler

    ''' <summary>
    ''' Gets or sets the report associated with this user control
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Report() As AdvisoryReportData Implements IReportDataEntry.Report
        Get
            Return _report
        End Get
        Set(value As AdvisoryReportData)
            _report = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the section to populate the user control
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Section() As CIPSection
        Get
            Return _section
        End Get
        Set(value As CIPSection)
            _section = value

            ' Assigning a section discards the current question controls and whatever was selected
            ' in them. Restore earlier answers with PopulateSavedAnswers after this.
            BuildInterface()
        End Set
    End Property

    ''' <summary>
    ''' Performs validation of the current data entry process
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PerformValidation(allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IReportDataEntry.PerformValidation
        'Start by assuming success
        PerformValidation = ValidationState.Success

        ' The first enabled, required, unanswered question gives Failure. If only optional
        ' questions are unanswered the result is Warning, otherwise Success. Controls that are not
        ' IQuestion are ignored.
        For Each ctrl As Control In fpBody.Controls
            If TypeOf ctrl Is IQuestion Then
                Dim question As IQuestion = ctrl
                Dim answers As QuestionResponse = question.GetAnswers

                'Only consider unanswered questions. Multi-select question inherit enablement from the containing section
                If answers.SelectedAnswers.Count <> 0 Then Continue For
                If Not ctrl.Enabled Then
                    Continue For
                End If

                If TypeOf question Is MultiSelectListQuestion Then Continue For

                'Optional fields
                If Not question.Question.Required Then
                    PerformValidation = ValidationState.Warning
                    Continue For
                End If

                ' Returning here skips the remaining questions and overrides any Warning already
                ' set.
                Return ValidationState.Failure
            End If

        Next
    End Function

    ''' <summary>
    ''' Forces validation events to fire
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateBindings() Implements IReportDataEntry.UpdateBindings
    End Sub

    ''' <summary>
    ''' Builds the user interface for the given section
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BuildInterface()
        'Get title
        grpMain.Text = _section.Name

        'Clear existing controls
        Dim oldControls(fpBody.Controls.Count - 1) As Control
        fpBody.Controls.CopyTo(oldControls, 0)
        fpBody.Controls.Clear()
        For Each oldControl As Control In oldControls
            oldControl.Dispose()
        Next

        ' Controls are added in section order, which is also their order in the flow layout.
        For Each question In _section.Questions

            Dim ck As IQuestion

            Select Case question.Type
                Case CIPQuestionType.ComboBox
                    ck = New ComboBoxQuestion()

                Case CIPQuestionType.RadioButton
                    ck = New RadioButtonQuestion

                Case CIPQuestionType.MultiSelectList
                    ck = New MultiSelectListQuestion()

                Case Else
                    ' Any other type throws part way through, and the controls added before it
                    ' stay in the panel.
                    Throw New InvalidOperationException("Invalid question type")
            End Select

            ' The question is assigned before the handlers are attached, so events raised while
            ' the control fills itself reach no handler here.
            ck.Question = question

            'Add handlers
            AddHandler ck.SectionSelectionChanged, AddressOf Question_SectionSelectionChanged
            AddHandler ck.QuestionSelectionChanged, AddressOf Question_QuestionSelectionChanged

            fpBody.Controls.Add(ck)
        Next

        ' Enablement is worked out once every control exists, because an answer may enable a
        ' question that comes later in the list.
        ResetControlStatus()
    End Sub

    ''' <summary>
    ''' Gets pre-filled values from the user interface
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSelectedAnswers() As Collection(Of QuestionResponse)
        Dim answers As New Collection(Of QuestionResponse)

        For Each ctrl As Control In fpBody.Controls
            ' Every control in fpBody is treated as an IQuestion, so only question controls may be
            ' added to it.
            Dim question As IQuestion = ctrl
            Dim response As QuestionResponse = question.GetAnswers

            If response IsNot Nothing Then
                answers.Add(response)
            End If
        Next

        Return answers
    End Function

    ''' <summary>
    ''' Pre-populates responses selected in a previous invocation of this user control
    ''' </summary>
    ''' <param name="answers">Answers previously selected</param>
    ''' <remarks></remarks>
    Public Sub PopulateSavedAnswers(answers As System.ComponentModel.BindingList(Of QuestionResponse))
        Dim question As IQuestion

        For Each ctrl As Control In fpBody.Controls
            question = ctrl
            question.PopulateSavedAnswers(answers)
        Next
    End Sub

    ''' <summary>
    ''' Triggers the local section changed event when a question requests a section change
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Question_SectionSelectionChanged(sender As Object, e As EventArgs)
        RaiseEvent SectionSelectionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Toggles control visibility depending on enable codes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Question_QuestionSelectionChanged(sender As Object, e As EventArgs)
        ResetControlStatus()
    End Sub

    ''' <summary>
    ''' Remove handlers when the appropriate controls are removed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AdvisoryReportEntry_ControlRemoved(sender As Object, e As ControlEventArgs) Handles fpBody.ControlRemoved
        If TypeOf e.Control Is IQuestion Then
            Dim question As IQuestion = e.Control

            RemoveHandler question.SectionSelectionChanged, AddressOf Question_SectionSelectionChanged
            RemoveHandler question.QuestionSelectionChanged, AddressOf Question_QuestionSelectionChanged
        End If
    End Sub

    ''' <summary>
    ''' Updates control status by enabling/disabling based on special question handling section rules
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetControlStatus()
        ' The answers are read once per pass. Each recursive pass reads them again, so it sees the
        ' result of the last enable or disable.
        Dim answers = GetSelectedAnswers()

        For Each ctrl As Control In fpBody.Controls
            If Not TypeOf ctrl Is IQuestion Then Continue For

            Dim question As CIPQuestion = CType(ctrl, IQuestion).Question
            ' Questions enabled by default are never disabled here. Any other question is enabled
            ' only while some selected answer in the section lists its reference in
            ' EnableQuestionCodes.
            Dim shouldEnable As Boolean = question.EnabledByDefault

            If Not shouldEnable Then
                For Each sectionQuestion As CIPQuestion In _section.Questions
                    For Each sectionAnswer In sectionQuestion.Answers
                        For Each enableRef In sectionAnswer.EnableQuestionCodes
                            If enableRef <> question.Reference Then Continue For

                            'We've found an answer which has enabled the question in question. Check whether the answer
                            'given is the one which we're enabling the question for

                            If IsAnswerSelected(answers, sectionAnswer.Reference) Then
                                shouldEnable = True
                            End If
                        Next
                    Next
                Next
            End If

            ' After the first change the pass starts again. For example, if Q1's answer A enables
            ' Q2 and Q2's answer B enables Q3, clearing A disables Q2. A ComboBoxQuestion reports
            ' no answers while disabled, so the next pass disables Q3 too.
            If ctrl.Enabled <> shouldEnable Then
                ctrl.Enabled = shouldEnable
                ResetControlStatus()
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Determines whether a given answer list contains a specific answer code
    ''' </summary>
    ''' <param name="answers">List of answers given</param>
    ''' <param name="expectedAnswerCode">Answer code to search for</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsAnswerSelected(answers As Collection(Of QuestionResponse), expectedAnswerCode As String) As Boolean
        ' An empty collection, or responses with no selected answers, give False.
        For Each response In answers
            For Each answerCode In response.SelectedAnswers
                If answerCode = expectedAnswerCode Then Return True
            Next
        Next

        Return False
    End Function
End Class
