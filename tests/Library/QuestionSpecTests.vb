Imports System.ComponentModel
Imports System.Xml.Serialization
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

Public Class QuestionSpecTests

    <Fact>
    Public Sub AnswersOfTheQuestionSpecOfferEachRecommendationOnceInItsPaybackGroup()
        Dim spec As CIPAdvisoryReport
        ' QuestionSpec.xml in the test output directory is deserialised straight into
        ' CIPAdvisoryReport, so its layout must match that class's XML serialisation.
        Using reader As New StreamReader(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QuestionSpec.xml"))
            spec = CType(New XmlSerializer(GetType(CIPAdvisoryReport)).Deserialize(reader), CIPAdvisoryReport)
        End Using
        Dim boilers As New QuestionResponse() With {.QuestionReference = "0005"}
        boilers.SelectedAnswers.Add("0005-003")
        Dim fabric As New QuestionResponse() With {.QuestionReference = "0013"}
        fabric.SelectedAnswers.Add("0013-005")
        fabric.SelectedAnswers.Add("0013-002")
        Dim answers As New BindingList(Of QuestionResponse) From {boilers, fabric}

        ' Boilers over 15 years old (R-L01, R-L05) and room for a wood store (R-L05 again, 10 years), empty cavities (R-M05, 4 years).
        Assert.Equal({"R-L01", "R-L05"}, spec.GetAvailableRecommendations(answers, PaybackGroup.LongTerm).Select(Function(r) r.Reference))
        ' Assert.Equal compares the sequences in order, so R-L05 must come once and after R-L01,
        ' even though two chosen answers offer it.
        Assert.Equal({"R-M05"}, spec.GetAvailableRecommendations(answers, PaybackGroup.MediumTerm).Select(Function(r) r.Reference))
        ' No chosen answer leads to a short-term recommendation, so that group must return an
        ' empty sequence.
        Assert.Empty(spec.GetAvailableRecommendations(answers, PaybackGroup.ShortTerm))
        ' Question 0004 was never answered, so GetQuestion finds questions by reference whatever
        ' the answers are.
        Assert.Equal(CIPQuestionType.RadioButton, spec.GetQuestion("0004").Type)
    End Sub

End Class
