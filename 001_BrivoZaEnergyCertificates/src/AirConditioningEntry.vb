' Edits a certificate's air conditioning inspection answers through four combo boxes and one text
' box. UpdateBindings copies the model into the controls while _isInitialising is raised.
' UpdateDisplayStatus then reads every control back into the model, validates it, and enables the
' follow-on questions. Each combo change handler calls UpdateDisplayStatus, so the model is
' rewritten after every selection. For version 1 certificates the group is disabled and validation
' passes without reading the controls, and Certificate must be set before UpdateBindings or
' PerformValidation is called.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Public Class AirConditioningEntry
    Implements IDataEntry

#Region " Class-level Variables "

    ''' <summary>
    ''' True only while UpdateBindings loads the controls. Each SelectedIndex assignment fires a
    ''' handler, and without this flag UpdateDisplayStatus would copy controls not yet loaded over
    ''' model fields that are still waiting to be shown.
    ''' </summary>
    Private _isInitialising As Boolean
    Private _certificate As CertificateData

#End Region

    ''' <summary>
    ''' The certificate associated with this air conditioning entry
    ''' </summary>
    Public Property Certificate() As BrivoZa.EnergyCertificates.BusinessObjects.DECs.CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(ByVal value As BrivoZa.EnergyCertificates.BusinessObjects.DECs.CertificateData)
            _certificate = value
        End Set
    End Property


    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation
        ' Version 1 certificates carry no air conditioning answers to check, so they pass at once.
        ' Neither allowDialogs nor cancelMove is read or set here.
        If _certificate.Version = 1 Then
            Return ValidationState.Success
        End If

        ' Copies the current control values into the model first, so Validate sees edits that no
        ' handler has stored yet, such as text typed into txtKnownOutput.
        Me.UpdateDisplayStatus()
        If Me._certificate.AirConditioningInspection.Validate Then
            Return ValidationState.Success
        Else
            Return ValidationState.Failure
        End If

    End Function

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings

        Dim isPreviousVersion As Boolean = _certificate.Version = 1

        grpAirCon.Enabled = Not isPreviousVersion
        lblPreviousVersion.Visible = isPreviousVersion

        ' The controls keep whatever values they last held, and the model is left untouched.
        If isPreviousVersion Then
            Return
        End If

        _isInitialising = True

        SetYesNoComboBoxValue(Me.cmbHasAirCon, _certificate.AirConditioningInspection.HasAirConditioning)
        SetYesNoComboBoxValue(Me.cmbIsOutputKnown, _certificate.AirConditioningInspection.IsTotalOutputKnown)
        txtKnownOutput.Text = _certificate.AirConditioningInspection.TotalKnownOutput.ToString
        SetEstimatedOutput(_certificate.AirConditioningInspection.EstimatedOutput)
        SetInspectionState(_certificate.AirConditioningInspection.InspectionState)

        _isInitialising = False

        ' Runs once the flag is lowered, so the loaded values are written back and the follow-on
        ' controls get their enabled states in a single pass.
        UpdateDisplayStatus()
    End Sub


    Private Sub UpdateDisplayStatus()


        If Me._isInitialising Then
            Return
        End If

        ' All five fields are stored before Validate runs and before the Enabled checks below,
        ' which read the model rather than the controls.
        With Me._certificate.AirConditioningInspection
            .HasAirConditioning = GetYesNoValue(Me.cmbHasAirCon)
            .IsTotalOutputKnown = GetYesNoValue(Me.cmbIsOutputKnown)
            .TotalKnownOutput = GetTotalKnownOutput()
            .EstimatedOutput = GetEstimatedOutput()
            .InspectionState = GetInspectionState()

            .Validate()

            Me.lblIsOutputKnown.Enabled = (.HasAirConditioning = YesNoAnswer.Yes)

            Me.cmbIsOutputKnown.Enabled = (.HasAirConditioning = YesNoAnswer.Yes)
            Me.lblKnownOutput.Enabled = (.IsTotalOutputKnown = YesNoAnswer.Yes)
            Me.lblKnownOutputNote.Enabled = (.IsTotalOutputKnown = YesNoAnswer.Yes)
            Me.txtKnownOutput.Enabled = (.IsTotalOutputKnown = YesNoAnswer.Yes)

            ' The estimate band opens only on an explicit No, so while the output question is
            ' Unanswered both the known-output box and the band stay disabled.
            Me.lblEstimatedOutput.Enabled = (.IsTotalOutputKnown = YesNoAnswer.No)
            Me.lblEstimatedOutputNote.Enabled = (.IsTotalOutputKnown = YesNoAnswer.No)
            Me.cmbEstimatedOutput.Enabled = (.IsTotalOutputKnown = YesNoAnswer.No)

            ' The inspection question opens, for a building with air conditioning, once an output is
            ' known or an estimated band has been chosen.
            Me.lblHasReportBeenCommissioned.Enabled = (.HasAirConditioning = YesNoAnswer.Yes And (.IsTotalOutputKnown = YesNoAnswer.Yes Or .EstimatedOutput <> EstimatedOutputAnswer.Unanswered))
            Me.cmbHasReportBeenCommissioned.Enabled = (.HasAirConditioning = YesNoAnswer.Yes And (.IsTotalOutputKnown = YesNoAnswer.Yes Or .EstimatedOutput <> EstimatedOutputAnswer.Unanswered))

        End With


    End Sub

    ''' <summary>
    ''' Index 0 is Yes and 1 is No, which must match GetYesNoValue and the item order in both yes/no
    ''' combos; -1 clears the selection.
    ''' </summary>
    Private Shared Sub SetYesNoComboBoxValue(ByVal combo As ComboBox, ByVal answer As YesNoAnswer)

        Select Case answer

            Case YesNoAnswer.No
                combo.SelectedIndex = 1
            Case YesNoAnswer.Yes
                combo.SelectedIndex = 0
            Case YesNoAnswer.Unanswered
                combo.SelectedIndex = -1
        End Select

    End Sub

    Private Function GetYesNoValue(ByVal combo As ComboBox) As YesNoAnswer

        Select Case combo.SelectedIndex

            Case -1
                Return YesNoAnswer.Unanswered
            Case 0
                Return YesNoAnswer.Yes
            Case 1
                Return YesNoAnswer.No

        End Select

        ' Reached only for an index above 1, and it returns the enum's zero value.
        Return Nothing

    End Function

    Private Function GetTotalKnownOutput() As Double
        Dim result As Double

        ' Empty or non-numeric text counts as an output of 0.
        If Not Double.TryParse(txtKnownOutput.Text, result) Then
            Return 0.0
        End If

        ' Rounds and then drops the sign, so "-12.6" becomes 13; Math.Round rounds halves to even,
        ' so "2.5" gives 2.
        Return Math.Abs(Math.Round(result))

    End Function

    ''' <summary>
    ''' Indexes 0 to 2 follow the band order from smallest to largest and must match
    ''' GetEstimatedOutput.
    ''' </summary>
    Private Sub SetEstimatedOutput(ByVal output As EstimatedOutputAnswer)

        Select Case output
            Case EstimatedOutputAnswer.LessThan12kW
                cmbEstimatedOutput.SelectedIndex = 0
            Case EstimatedOutputAnswer.Between12And250kW
                cmbEstimatedOutput.SelectedIndex = 1
            Case EstimatedOutputAnswer.GreaterThan250kW
                cmbEstimatedOutput.SelectedIndex = 2
            Case EstimatedOutputAnswer.Unanswered
                cmbEstimatedOutput.SelectedIndex = -1
        End Select

    End Sub

    Private Function GetEstimatedOutput() As EstimatedOutputAnswer

        Select Case Me.cmbEstimatedOutput.SelectedIndex

            Case -1
                Return EstimatedOutputAnswer.Unanswered
            Case 0
                Return EstimatedOutputAnswer.LessThan12kW
            Case 1
                Return EstimatedOutputAnswer.Between12And250kW
            Case 2
                Return EstimatedOutputAnswer.GreaterThan250kW
        End Select

        ' Reached only for an index above 2, and it returns the enum's zero value.
        Return Nothing

    End Function

    ''' <summary>
    ''' Indexes 0 to 4 must line up with GetInspectionState and the item order in
    ''' cmbHasReportBeenCommissioned.
    ''' </summary>
    Private Sub SetInspectionState(ByVal state As AirConditioningInspectionState)

        Select Case state

            Case AirConditioningInspectionState.Unanswered
                cmbHasReportBeenCommissioned.SelectedIndex = -1
            Case AirConditioningInspectionState.YesCompleted
                cmbHasReportBeenCommissioned.SelectedIndex = 0
            Case AirConditioningInspectionState.YesCommissioned
                cmbHasReportBeenCommissioned.SelectedIndex = 1
            Case AirConditioningInspectionState.No
                cmbHasReportBeenCommissioned.SelectedIndex = 2
            Case AirConditioningInspectionState.DontKnow
                cmbHasReportBeenCommissioned.SelectedIndex = 3
            Case AirConditioningInspectionState.NotRelevant
                cmbHasReportBeenCommissioned.SelectedIndex = 4

        End Select

    End Sub

    Private Function GetInspectionState() As AirConditioningInspectionState

        Select Case Me.cmbHasReportBeenCommissioned.SelectedIndex

            Case -1
                Return AirConditioningInspectionState.Unanswered
            Case 0
                Return AirConditioningInspectionState.YesCompleted
            Case 1
                Return AirConditioningInspectionState.YesCommissioned
            Case 2
                Return AirConditioningInspectionState.No
            Case 3
                Return AirConditioningInspectionState.DontKnow
            Case 4
                Return AirConditioningInspectionState.NotRelevant

        End Select

        ' Reached only for an index above 4, and it returns the enum's zero value.
        Return Nothing

    End Function

    ''' <summary>
    ''' Each combo change writes the whole form back to the model and refreshes the enabled states,
    ''' not just this one answer.
    ''' </summary>
    Private Sub cmbHasAirCon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHasAirCon.SelectedIndexChanged
        UpdateDisplayStatus()
    End Sub

    Private Sub cmbIsOutputKnown_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIsOutputKnown.SelectedIndexChanged
        UpdateDisplayStatus()
    End Sub

    Private Sub cmbEstimatedOutput_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEstimatedOutput.SelectedIndexChanged
        UpdateDisplayStatus()
    End Sub

    Private Sub cmbHasReportBeenCommissioned_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHasReportBeenCommissioned.SelectedIndexChanged
        UpdateDisplayStatus()
    End Sub

    ''' <summary>
    ''' The text box has no change handler, so a typed output reaches the model only on the next
    ''' UpdateDisplayStatus, from a combo change or from PerformValidation.
    ''' </summary>
    Private Sub txtKnownOutput_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKnownOutput.Validating
        ' Rewrites the box with the value the model will receive, so "abc" shows as "0" and "7.6"
        ' shows as "8" once focus leaves it.
        Me.txtKnownOutput.Text = Me.GetTotalKnownOutput().ToString()
    End Sub


End Class
