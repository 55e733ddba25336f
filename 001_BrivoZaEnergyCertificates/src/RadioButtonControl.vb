' Shows one answer's text beside three radio buttons and turns their state into one of the strings
' "yes", "no" or "dontknow", and back again. The parent question sets Answer, reads and writes
' SelectedAnswer, and listens to SectionSelectionChanged, which is raised when a button becomes
' checked on an answer that enables sections.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

Public Class RadioButtonControl
    Inherits UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private _answer As CIPAnswer
    Public Event SectionSelectionChanged As EventHandler

    Public Property Answer As CIPAnswer
        Get
            Return _answer
        End Get
        Set(value As CIPAnswer)
            _answer = value
            PopulateControl()
        End Set
    End Property

    Private Sub PopulateControl()
        lblAnswer.Text = _answer.Text
    End Sub

    ''' <summary>
    ''' With no button checked the getter also yields "dontknow"; the setter checks the don't-know
    ''' button for any string other than "yes" or "no".
    ''' </summary>
    Public Property SelectedAnswer As String
        Get
            If rbYes.Checked Then
                Return "yes"
            ElseIf rbNo.Checked Then
                Return "no"
            Else
                Return "dontknow"
            End If
        End Get
        ' Sets the radio buttons based on an answer string
        Set(value As String)
            Select Case value
                Case "yes"
                    rbYes.Checked = True
                Case "no"
                    rbNo.Checked = True
                Case Else
                    rbDontKnow.Checked = True
            End Select
        End Set
    End Property

    Private Sub rbChanged_CheckedChanged(sender As Object, e As EventArgs) Handles rbYes.CheckedChanged, rbNo.CheckedChanged, rbDontKnow.CheckedChanged
        If _answer IsNot Nothing Then
            ' CheckedChanged fires for the button being cleared as well as for the one being
            ' checked, so this test makes one click raise the event once.
            If DirectCast(sender, RadioButton).Checked Then
                If _answer.EnableSectionCodes.Count > 0 Then
                    RaiseEvent SectionSelectionChanged(Me, EventArgs.Empty)
                End If
            End If
        End If
    End Sub
End Class
