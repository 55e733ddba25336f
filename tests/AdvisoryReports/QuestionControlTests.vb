Imports System.Drawing
Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

''' <summary>The question controls of an advisory report section, shown on a form as the entry form shows them.</summary>
<Collection("Windows Forms")>
Public Class QuestionControlTests

    ''' <summary>
    ''' Checks that each button's horizontal centre falls within the span of its word in the heading
    ''' label, measured on screen.
    ''' </summary>
    <Fact>
    Public Sub EachYesNoDontKnowButtonSitsUnderItsOwnHeading()
        Using form As New Form(), question As New RadioButtonQuestion()
            question.Question = NewQuestion()
            form.Controls.Add(question)
            form.Show()
            ' Lets layout finish before positions are read.
            Application.DoEvents()
            Dim heading As Label = question.Controls.Find("lblYesNo", True).Single()
            Dim row As RadioButtonControl = question.Controls.Find("fpMain", True).Single().Controls.OfType(Of RadioButtonControl)().First()
            For Each column In {("Yes", "rbYes"), ("No", "rbNo"), ("Don't know", "rbDontKnow")}
                ' The span ends at the heading's left edge plus the width of the heading text up
                ' to the end of the word, and starts one word-width earlier. For example, with the
                ' heading at x 100, text up to "No" measuring 80 and "No" 20 wide, the button
                ' centre must lie between 160 and 180.
                Dim right As Integer = heading.PointToScreen(Point.Empty).X + Width(heading.Text.Substring(0, heading.Text.IndexOf(column.Item1) + column.Item1.Length), heading.Font)
                Dim button As Control = row.Controls.Find(column.Item2, True).Single()
                Assert.InRange(button.PointToScreen(Point.Empty).X + button.Width \ 2, right - Width(column.Item1, heading.Font), right)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AMultiSelectListClearedOfItsLastAnswerGivesNoAnswer()
        Using form As New Form(), question As New MultiSelectListQuestion()
            question.Question = NewQuestion()
            form.Controls.Add(question)
            form.Show()
            Dim answers As ListBox = question.Controls.Find("lbAnswers", True).Single()
            answers.SetSelected(1, True)
            answers.SetSelected(1, False)
            ' Lets the selection changes be handled before the answers are read back.
            Application.DoEvents()
            Assert.Empty(question.GetAnswers().SelectedAnswers)
        End Using
    End Sub

    Private Shared Function NewQuestion() As CIPQuestion
        Dim question As New CIPQuestion() With {.Number = 6, .Reference = "0006", .Text = "Heating controls"}
        For Each answer In {"Time switch", "Room thermostat", "Weather compensation"}
            ' Answer references are numbered from the count so far, giving 0006-001 to 0006-003.
            question.Answers.Add(New CIPAnswer() With {.Reference = "0006-00" & (question.Answers.Count + 1), .Text = answer})
        Next
        Return question
    End Function

    Private Shared Function Width(text As String, font As Font) As Integer
        ' NoPadding measures the text alone, without extra space around it.
        Return TextRenderer.MeasureText(text, font, Size.Empty, TextFormatFlags.NoPadding).Width
    End Function

End Class
