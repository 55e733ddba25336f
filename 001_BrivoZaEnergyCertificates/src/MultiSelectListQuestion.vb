Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports System.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' Lets the user pick several answers from a list bound to the question's answers. Each selection
''' is reported by the answer's Reference.
''' </summary>
Public Class MultiSelectListQuestion
    Inherits UserControl
    Implements IQuestion

    Private _question As CIPQuestion
    Public Event SectionSelectionChanged As EventHandler Implements IQuestion.SectionSelectionChanged
    Public Event QuestionSelectionChanged As EventHandler Implements IQuestion.QuestionSelectionChanged
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property Question As CIPQuestion Implements IQuestion.Question
        Get
            Return _question
        End Get
        Set(value As CIPQuestion)
            _question = value
            PopulateControl()
        End Set
    End Property

    Private Sub PopulateControl()
        lblQuestion.Text = String.Format("{0}: {1}", _question.Number, _question.Text)
        lbAnswers.Items.Clear()
        ' Filled through Items, not DataSource: a list bound to a data source goes back to its first
        ' item under Mono when its last selected answer is cleared.
        lbAnswers.Items.AddRange(_question.Answers.ToArray())
        lbAnswers.DisplayMember = "Text"
        lbAnswers.ValueMember = "Reference"
        ' The height fits every item plus 32 pixels. For example, 4 answers at an ItemHeight of 13
        ' give 4*13+32 = 84.
        lbAnswers.Height = _question.Answers.Count * lbAnswers.ItemHeight + 32
        ' -1 makes the list start with nothing chosen.
        lbAnswers.SelectedIndex = -1
    End Sub

    Public Function GetAnswers() As QuestionResponse Implements IQuestion.GetAnswers
        Dim response As New QuestionResponse
        response.QuestionReference = _question.Reference
        ' A disabled question returns its reference with no selected answers.
        If Me.Enabled Then
            ' The items are the question's CIPAnswer objects.
            For Each selectedAnswer As CIPAnswer In lbAnswers.SelectedItems
                response.SelectedAnswers.Add(selectedAnswer.Reference)
            Next
        End If
        Return response
    End Function

    ''' <summary>
    ''' As in ComboBoxQuestion: any change is reported when some answer enables questions, so that
    ''' clearing an enabling answer also switches its questions off.
    ''' </summary>
    Private Sub lbAnswers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbAnswers.SelectedIndexChanged
        If _question Is Nothing Then Return
        If _question.Answers.Any(Function(answer) answer.EnableQuestionCodes.Count > 0) Then RaiseEvent QuestionSelectionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' This only adds selections and never clears existing ones. Every response matching this
    ''' question is applied. Saved references not found in the list are ignored.
    ''' </summary>
    Public Sub PopulateSavedAnswers(answers As BindingList(Of QuestionResponse)) Implements IQuestion.PopulateSavedAnswers
        For a As Integer = 0 To answers.Count - 1
            Dim response As QuestionResponse = answers(a)
            If response.QuestionReference = _question.Reference Then
                For Each ans As String In response.SelectedAnswers
                    For o As Integer = 0 To lbAnswers.Items.Count - 1
                        If DirectCast(lbAnswers.Items(o), CIPAnswer).Reference = ans Then
                            lbAnswers.SetSelected(o, True)
                            Exit For
                        End If
                    Next
                Next
            End If
        Next
    End Sub
End Class
