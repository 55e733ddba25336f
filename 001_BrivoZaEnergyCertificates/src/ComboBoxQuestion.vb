Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

''' <summary>
''' Single-choice question. At most one answer reference is reported.
''' </summary>
Public Class ComboBoxQuestion
    Implements IQuestion

    Private _question As CIPQuestion

    Public Event SectionSelectionChanged(sender As Object, e As EventArgs) Implements IQuestion.SectionSelectionChanged
    Public Event QuestionSelectionChanged(sender As Object, e As EventArgs) Implements IQuestion.QuestionSelectionChanged

    ''' <summary>
    ''' Gets or sets the question represented by the user control
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Question() As CIPQuestion Implements IQuestion.Question
        Get
            Return _question
        End Get
        Set(value As CIPQuestion)
            _question = value
            ' Assigning a question rebinds the list and resets the selection to none.
            PopulateControl()
        End Set
    End Property

    ''' <summary>
    ''' Populates controls using the information in the question
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateControl()
        ' For example, number 3 and text "Fuel used" show as "3: Fuel used".
        lblQuestion.Text = $"{_question.Number}: {_question.Text}"

        cmbAnswers.DataSource = Nothing
        cmbAnswers.Items.Clear()
        cmbAnswers.DataSource = _question.Answers
        cmbAnswers.DisplayMember = "Text"
        cmbAnswers.ValueMember = "Reference"

        ' Binding a data source selects its first entry. Setting -1 starts the question
        ' unanswered, so a required question shows the error from the start.
        cmbAnswers.SelectedIndex = -1

        PerformValidate()
    End Sub

    ''' <summary>
    ''' Gets a question response object that represents the answers selected for this question
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAnswers() As QuestionResponse Implements IQuestion.GetAnswers
        Dim response As New QuestionResponse
        ' The reference is always set, so every question yields a response even when nothing is
        ' chosen.
        response.QuestionReference = _question.Reference

        'Only consider the answers selected if the question is enabled
        If Me.Enabled Then
            ' Through ValueMember, SelectedValue is the chosen answer's Reference. A disabled
            ' control returns an empty response, so its answer cannot enable other questions.
            If cmbAnswers.SelectedValue IsNot Nothing Then
                response.SelectedAnswers.Add(cmbAnswers.SelectedValue)
            End If
        End If

        Return response
    End Function

    ''' <summary>
    ''' Pre-populates responses selected in a previous invocation of this user control
    ''' </summary>
    ''' <param name="answers">Answers previously selected</param>
    ''' <remarks></remarks>
    Public Sub PopulateSavedAnswers(answers As System.ComponentModel.BindingList(Of QuestionResponse)) Implements IQuestion.PopulateSavedAnswers
        For Each response In answers
            ' Only the first response with this question's reference is used.
            If response.QuestionReference <> _question.Reference Then Continue For

            If response.SelectedAnswers.Count = 0 Then
                'No answers selected, leave combo empty
                cmbAnswers.SelectedIndex = -1
                Exit For
            End If

            'Found the corresponding question in answers, locate the corresponding CIP answer

            For Each schemaAnswer In _question.Answers
                ' Only the first saved answer counts. If it matches no schema answer, the current
                ' selection is left as it is.
                If schemaAnswer.Reference <> response.SelectedAnswers(0) Then Continue For

                'Found the saved response on the CIP schema, select it in the combo box
                cmbAnswers.SelectedItem = schemaAnswer
                Exit For
            Next

            Exit For
        Next

        PerformValidate()
    End Sub

    ''' <summary>
    ''' Event raised when the selected choice of answers change
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbAnswers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAnswers.SelectedIndexChanged
        'Do nothing if _question not set (initialization events)
        If _question Is Nothing Then Return

        'Does this question result in the layout changing? 
        Dim needsUpdate As Boolean = False

        ' The event is raised whichever answer was chosen, because moving away from an enabling
        ' answer must also switch dependent questions off.
        For Each answer In _question.Answers
            If answer.EnableQuestionCodes.Count > 0 Then
                needsUpdate = True
                Exit For
            End If
        Next

        If needsUpdate Then
            RaiseEvent QuestionSelectionChanged(Me, EventArgs.Empty)
        End If

        PerformValidate()
    End Sub

    ''' <summary>
    ''' Performs validation
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PerformValidate()
        ' Enabling or disabling the control does not call this, so the error shown reflects the
        ' last population or selection.
        If _question.Required And cmbAnswers.SelectedIndex = -1 And Me.Enabled Then
            epRequired.SetError(cmbAnswers, "This question requires an answer.")
            Return
        End If

        ' An empty message clears the error icon.
        epRequired.SetError(cmbAnswers, "")
    End Sub

End Class
