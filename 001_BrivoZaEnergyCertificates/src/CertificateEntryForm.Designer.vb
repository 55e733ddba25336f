Imports System.ComponentModel
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CertificateEntryForm
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''Required designer variable.
    '''</summary>
    Private components As System.ComponentModel.IContainer

    '''<summary>
    '''Clean up any resources being used.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CertificateEntryForm))
        Me.nbProgress = New DevExpress.XtraNavBar.NavBarControl()
        Me.nbgGroup = New DevExpress.XtraNavBar.NavBarGroup()
        Me.nbiAssessor = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiSiteDetails = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiPreviousCertificates = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiBenchmarks = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiFloorAreas = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiTotalFloorArea = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiOccupancies = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiConsumptionData = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiSpecialUses = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiRenewables = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiCarbonFactors = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbiSummary = New DevExpress.XtraNavBar.NavBarItem()
        Me.icIcons = New DevExpress.Utils.ImageCollection(Me.components)
        Me.btnNext = New System.Windows.Forms.Button()
        Me.pnlDataEntry = New System.Windows.Forms.Panel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.nbiAirCon = New DevExpress.XtraNavBar.NavBarItem()
        CType(Me.nbProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icIcons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nbProgress
        '
        Me.nbProgress.ActiveGroup = Me.nbgGroup
        Me.nbProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nbProgress.ContentButtonHint = Nothing
        Me.nbProgress.DragDropFlags = DevExpress.XtraNavBar.NavBarDragDrop.None
        Me.nbProgress.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.nbgGroup})
        Me.nbProgress.HideGroupCaptions = True
        Me.nbProgress.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.nbiAssessor, Me.nbiSiteDetails, Me.nbiBenchmarks, Me.nbiFloorAreas, Me.nbiPreviousCertificates, Me.nbiConsumptionData, Me.nbiRenewables, Me.nbiSpecialUses, Me.nbiSummary, Me.nbiOccupancies, Me.nbiTotalFloorArea, Me.nbiCarbonFactors, Me.nbiAirCon})
        Me.nbProgress.Location = New System.Drawing.Point(3, 3)
        Me.nbProgress.Name = "nbProgress"
        Me.nbProgress.OptionsNavPane.ExpandedWidth = 140
        Me.nbProgress.OptionsNavPane.ShowExpandButton = False
        Me.nbProgress.OptionsNavPane.ShowOverflowPanel = False
        Me.nbProgress.OptionsNavPane.ShowSplitter = False
        Me.nbProgress.Size = New System.Drawing.Size(215, 525)
        Me.nbProgress.SmallImages = Me.icIcons
        Me.nbProgress.TabIndex = 0
        Me.nbProgress.Text = "Data"
        Me.nbProgress.View = New DevExpress.XtraNavBar.ViewInfo.NavigationPaneViewInfoRegistrator()
        '
        'nbgGroup
        '
        Me.nbgGroup.Caption = "Progress"
        Me.nbgGroup.Expanded = True
        Me.nbgGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.LargeIconsText
        Me.nbgGroup.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiAssessor), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiSiteDetails), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiPreviousCertificates), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiBenchmarks), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiFloorAreas), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiTotalFloorArea), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiOccupancies), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiConsumptionData), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiSpecialUses), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiRenewables), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiCarbonFactors), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiAirCon), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiSummary)})
        Me.nbgGroup.Name = "nbgGroup"
        Me.nbgGroup.NavigationPaneVisible = False
        '
        'nbiAssessor
        '
        Me.nbiAssessor.Caption = "Assessor Details"
        Me.nbiAssessor.Name = "nbiAssessor"
        '
        'nbiSiteDetails
        '
        Me.nbiSiteDetails.Caption = "Site Details"
        Me.nbiSiteDetails.Enabled = False
        Me.nbiSiteDetails.Name = "nbiSiteDetails"
        '
        'nbiPreviousCertificates
        '
        Me.nbiPreviousCertificates.Caption = "Previous Certificates"
        Me.nbiPreviousCertificates.Enabled = False
        Me.nbiPreviousCertificates.Name = "nbiPreviousCertificates"
        '
        'nbiBenchmarks
        '
        Me.nbiBenchmarks.Caption = "Benchmarks"
        Me.nbiBenchmarks.Enabled = False
        Me.nbiBenchmarks.Name = "nbiBenchmarks"
        '
        'nbiFloorAreas
        '
        Me.nbiFloorAreas.Caption = "Floor Areas"
        Me.nbiFloorAreas.Enabled = False
        Me.nbiFloorAreas.Name = "nbiFloorAreas"
        '
        'nbiTotalFloorArea
        '
        Me.nbiTotalFloorArea.Caption = "Unconditioned Floor Areas"
        Me.nbiTotalFloorArea.Enabled = False
        Me.nbiTotalFloorArea.Name = "nbiTotalFloorArea"
        '
        'nbiOccupancies
        '
        Me.nbiOccupancies.Caption = "Occupancies"
        Me.nbiOccupancies.Enabled = False
        Me.nbiOccupancies.Name = "nbiOccupancies"
        '
        'nbiConsumptionData
        '
        Me.nbiConsumptionData.Caption = "Consumption Data"
        Me.nbiConsumptionData.Enabled = False
        Me.nbiConsumptionData.Name = "nbiConsumptionData"
        '
        'nbiSpecialUses
        '
        Me.nbiSpecialUses.Caption = "Special Uses"
        Me.nbiSpecialUses.Enabled = False
        Me.nbiSpecialUses.Name = "nbiSpecialUses"
        Me.nbiSpecialUses.Visible = False
        '
        'nbiRenewables
        '
        Me.nbiRenewables.Caption = "On-Site Renewables"
        Me.nbiRenewables.Enabled = False
        Me.nbiRenewables.Name = "nbiRenewables"
        '
        'nbiCarbonFactors
        '
        Me.nbiCarbonFactors.Caption = "Carbon Dioxide Factors"
        Me.nbiCarbonFactors.Enabled = False
        Me.nbiCarbonFactors.Name = "nbiCarbonFactors"
        '
        'nbiSummary
        '
        Me.nbiSummary.Caption = "Summary"
        Me.nbiSummary.Enabled = False
        Me.nbiSummary.Name = "nbiSummary"
        '
        'icIcons
        '
        Me.icIcons.ImageStream = CType(resources.GetObject("icIcons.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(589, 534)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "Next >>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'pnlDataEntry
        '
        Me.pnlDataEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataEntry.Location = New System.Drawing.Point(224, 3)
        Me.pnlDataEntry.Name = "pnlDataEntry"
        Me.pnlDataEntry.Size = New System.Drawing.Size(440, 525)
        Me.pnlDataEntry.TabIndex = 4
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(3, 534)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save..."
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'nbiAirCon
        '
        Me.nbiAirCon.Caption = "Air Conditioning Inspection"
        Me.nbiAirCon.Enabled = False
        Me.nbiAirCon.Name = "nbiAirCon"
        '
        'CertificateEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 564)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlDataEntry)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.nbProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CertificateEntryForm"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Certificate Entry"
        CType(Me.nbProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icIcons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents nbiAssessor As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents pnlDataEntry As System.Windows.Forms.Panel
    Private WithEvents btnNext As System.Windows.Forms.Button
    Private WithEvents icIcons As DevExpress.Utils.ImageCollection
    Private WithEvents nbProgress As DevExpress.XtraNavBar.NavBarControl
    Private WithEvents nbgGroup As DevExpress.XtraNavBar.NavBarGroup
    Private WithEvents nbiSiteDetails As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiBenchmarks As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiPreviousCertificates As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiFloorAreas As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiOccupancies As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiConsumptionData As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiSpecialUses As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiRenewables As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiSummary As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiTotalFloorArea As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents btnSave As System.Windows.Forms.Button
    Private WithEvents nbiCarbonFactors As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents nbiAirCon As DevExpress.XtraNavBar.NavBarItem

End Class
