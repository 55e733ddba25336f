' Names how a question is shown: none, combo box, radio buttons or multi-select list.
Namespace BusinessObjects.CentralInformationPoint
    Public Enum CIPQuestionType
        None
        ComboBox
        RadioButton
        MultiSelectList
    End Enum
End Namespace
