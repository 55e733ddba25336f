' Builds one RadioButtonControl per answer of a question inside fpMain, then collects or restores
' each answer's choice as a string made of the answer reference, a slash and the choice. Question
' must be set first, because that creates the child controls that GetAnswers and
' PopulateSavedAnswers walk through. A section change in any child is passed on as this control's
' own SectionSelectionChanged.
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class RadioButtonQuestion
    Inherits UserControl
    Implements IQuestion

#Region " Public Events "
    Public Event SectionSelectionChanged As EventHandler Implements IQuestion.SectionSelectionChanged
    Public Event QuestionSelectionChanged As EventHandler Implements IQuestion.QuestionSelectionChanged
#End Region

#Region " Private Variables "
    Private _question As CIPQuestion
#End Region


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region " API "
    Public Property Question As CIPQuestion Implements IQuestion.Question
        Get
            Return _question
        End Get
        Set(value As CIPQuestion)
            _question = value
            PopulateControl()
        End Set
    End Property
#End Region

#Region " Controls "

    Private Sub PopulateControl()
        lblQuestion.Text = String.Format("{0}: {1}", _question.Number, _question.Text)
        ' Each child is wired to the same handler, so a change in any answer reaches whoever
        ' listens to this question.
        For Each answer As CIPAnswer In _question.Answers
            Dim rbButton As New RadioButtonControl
            rbButton.Answer = answer
            Me.fpMain.Controls.Add(rbButton)
            AddHandler rbButton.SectionSelectionChanged, AddressOf rbControl_SectionSelectionChanged
        Next
    End Sub

#End Region


    Public Function GetAnswers() As QuestionResponse Implements IQuestion.GetAnswers
        Dim response As New QuestionResponse
        response.QuestionReference = _question.Reference
        For Each ctrl As Control In fpMain.Controls
            If TypeOf ctrl Is RadioButtonControl Then
                Dim radioCtrl As RadioButtonControl = DirectCast(ctrl, RadioButtonControl)
                ' For an answer with reference A1 and the No button checked, this adds "A1/no".
                ' Each answer is reported, and one with no button checked comes out as "dontknow".
                response.SelectedAnswers.Add(radioCtrl.Answer.Reference & "/" & radioCtrl.SelectedAnswer)
            End If
        Next
        Return response
    End Function

    Private Sub rbControl_SectionSelectionChanged(sender As Object, e As EventArgs)
        ' Raised with Me as sender, so listeners see the question control rather than the child
        ' for one answer.
        RaiseEvent SectionSelectionChanged(Me, EventArgs.Empty)
    End Sub

    Public Sub PopulateSavedAnswers(answers As BindingList(Of QuestionResponse)) Implements IQuestion.PopulateSavedAnswers
        For Each response As QuestionResponse In answers
            If response.QuestionReference = _question.Reference Then
                For Each ans As String In response.SelectedAnswers
                    ' "A1/no" splits into "A1" and "no". An entry without a slash cannot name both
                    ' an answer and a choice, so it is skipped.
                    Dim parts As String() = ans.Split("/"c)
                    If parts.Length < 2 Then
                        Continue For
                    End If
                    For Each ctrl As Control In fpMain.Controls
                        If TypeOf ctrl Is RadioButtonControl Then
                            Dim radioCtrl As RadioButtonControl = DirectCast(ctrl, RadioButtonControl)
                            If radioCtrl.Answer.Reference = parts(0) Then
                                radioCtrl.SelectedAnswer = parts(1)
                                ' Leaves only the loop over the controls, so the next saved entry
                                ' is still processed.
                                Exit For
                            End If
                        End If
                    Next
                Next
                ' Only the first response with this question's reference is applied.
                Exit For
            End If
        Next
    End Sub
End Class
