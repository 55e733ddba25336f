Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

''' <summary>
''' Lists the data-quality warnings of a set of fuels and asks whether to go on: Yes continues,
''' No cancels the move.
''' </summary>
Public Class DataQualityWarnings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the closing line: when set, a note that a default G rating will be given; when not, a
    ''' note that the certificate cannot be produced.
    ''' </summary>
    Public Property AllowDefaultCertificates As Boolean
    Public Property FuelCollection As BindingList(Of FuelData)
    Public Property ShowNonCriticalErrors As Boolean
    Public Property ShowGRatingWarning As Boolean = True

    Private ReadOnly txtWarnings As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}

    Public Sub New()
        Me.Text = "Data Quality Warnings"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(480, 300)
        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        ' The panel flows right to left, so No sits at the far right, Yes left of it and the
        ' question left of both; each button's DialogResult closes the dialog with that result.
        pnlButtons.Controls.Add(New Button With {.Text = "No", .DialogResult = DialogResult.No})
        pnlButtons.Controls.Add(New Button With {.Text = "Yes", .DialogResult = DialogResult.Yes})
        pnlButtons.Controls.Add(New Label With {.Text = "Do you want to continue?", .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)})
        Me.Controls.Add(txtWarnings)
        Me.Controls.Add(pnlButtons)
    End Sub

    ''' <summary>
    ''' Each item is read late-bound: it needs a Warnings indexer taking a key, and FuelName when it
    ''' is a FuelData or Name otherwise.
    ''' </summary>
    Protected Overridable ReadOnly Property Sources As IEnumerable
        Get
            Return FuelCollection
        End Get
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        Dim keys As New List(Of String)(New String() {"CriticalPeriod", "CriticalSynchronisation"})
        If ShowNonCriticalErrors Then keys.AddRange(New String() {"NonCriticalPeriod", "NonCriticalSynchronisation"})
        Dim lines As New List(Of String)
        Dim gRating As Boolean = False
        Dim prohibited As Boolean = False
        For Each source As Object In Sources
            ' If() evaluates only the chosen operand, so a FuelData is never asked for Name and no
            ' other source is asked for FuelName.
            Dim name As String = If(TypeOf source Is FuelData, source.FuelName, source.Name)
            For Each key As String In keys
                If Not String.IsNullOrEmpty(source.Warnings(key)) Then lines.Add(name & ": " & source.Warnings(key))
            Next
            If TypeOf source Is FuelData Then
                ' The flags only ever turn on: one FuelData that sets either is enough, and other
                ' source types never touch them.
                gRating = gRating Or source.AssumeGRating
                prohibited = prohibited Or source.ProhibitProduction
            End If
        Next
        ' The two closing lines need opposite values of AllowDefaultCertificates, so at most one
        ' is added.
        If ShowGRatingWarning And AllowDefaultCertificates And gRating Then lines.Add("A default G rating will be given because of the critical warnings above.")
        If ShowGRatingWarning And Not AllowDefaultCertificates And prohibited Then lines.Add("The certificate cannot be produced until the critical warnings above are resolved.")
        txtWarnings.Text = String.Join(vbCrLf, lines)
        MyBase.OnLoad(e)
    End Sub
End Class
