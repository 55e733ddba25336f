Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System

Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Security

Namespace BusinessObjects
    Public Class DraftCertificate : Inherits BrivoZa.EnergyCertificates.BusinessObjects.OutputDocument
        Implements IDisposable

#Region "Private Member Variables"

        Private _applicationName As String
        Private _certificate As DECs.CertificateData
        Private _reportReferenceNumber As String

        Private _image As Image
        Private _calculations As DECs.CertificateCalculations

#End Region 'Private Member Variables

#Region "Public Properties"
        Public Property Certificate As DECs.CertificateData
            Get
                Return _certificate
            End Get
            Set(ByVal value As DECs.CertificateData)
                _certificate = value
            End Set
        End Property

        Public Property ReportReferenceNumber As String
            Get
                Return _reportReferenceNumber
            End Get
            Set(ByVal value As String)
                _reportReferenceNumber = value
            End Set
        End Property

#End Region 'Public Properties

#Region "Create Document"

        ''' <summary>
        ''' The application name is printed on the first line of the administrative block.
        ''' </summary>
        Public Sub New(ByVal applicationName As String)
            _applicationName = applicationName
        End Sub

        ''' <summary>
        ''' Draws all blocks onto _image. It must run after Certificate is set and before SavePdf or
        ''' printing, which both read _image.
        ''' </summary>
        Public Sub Generate()
            'Obtain the blank template
            _image = My.Resources.Templates.EnglishBlank

            _calculations = _certificate.GetCertificateCalculations()

            'Create a Graphics object in order to edit the template
            Dim graph As Graphics = Graphics.FromImage(_image)
            Try

            'Set Graphics quality preferences
            graph.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            graph.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

            'Print the address block
            OutputAddressBlock(graph)

            'Output the technical block
            OutputTechnicalBlock(graph)

            'Output the administration information
            OutputAdministrativeBlock(graph)

            'Output warning information
            OutputWarningBlocks(graph)

            ' Asset-only certificates stop after the address, technical, administrative and
            ' warning blocks. The table, rating, history and CO2 areas stay blank.
            If Not _certificate.ProduceAssetOnlyCertificate Then
                'Output the technical table values
                OutputTechnicalTable(graph)

                'Output the ratings block
                OutputRatingBlock(graph)

                'Output the previous rating block
                OutputPreviousBlock(graph)

                'Output the CO2 block
                OutputCO2Block(graph)
            End If

            Finally
                ' Only the Graphics is released here. _image keeps the drawn certificate for SavePdf
                ' and printing until Dispose.
                graph.Dispose()
            End Try

        End Sub

        ''' <summary>
        ''' Needs Generate to have run first. The image is stretched to the whole A3 page whatever
        ''' its aspect ratio.
        ''' </summary>
        Public Overrides Sub SavePdf(ByVal fileName As String, ByVal isDraft As Boolean)
            Dim document As New PdfDocument()
            Dim page As PdfPage = document.AddPage()
            page.Size = PdfSharp.PageSize.A3

            Dim currentGraphic As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(page)

            Dim xImage As PdfSharp.Drawing.XImage
            Dim imageStream As New IO.MemoryStream
            _image.Save(imageStream, Imaging.ImageFormat.Png)
            xImage = PdfSharp.Drawing.XImage.FromStream(imageStream)

            currentGraphic.DrawImage(xImage, 0, 0, page.Width, page.Height)

            xImage.Dispose()
            ' Disposed before the watermark pass, so drawing on the page is closed before anything
            ' else draws on it.
            currentGraphic.Dispose()

            ' The watermark is applied after the certificate image, so it lies on top of it. The
            ' document holds a single page.
            If isDraft Then
                For Each watermarkPage As PdfPage In document.Pages
                    ApplyWaterMarkToPage(watermarkPage)
                Next
            End If

            'The document title will be the property reference number
            document.Info.Title = _certificate.Site.PropertyReferenceNumber

            'PDF passwords are enforced upon users if either an owner or user password is set.
            'The user password gives the user the ability to read the document and save it as a PDF document.
            'The owner password allows the user to save the document for editing.
            'The application we are working with does not publish data in such a way that restricting
            'access is applicable, therefore we are NOT using user passwords. This means, anyone who is given 
            'the PDF document is free to view and save it as much as he likes.

            'RP-154 - the code here has been changed to use a random string that is virtually impossible to 
            'guess as the owner password this will give us the option of enabling user passwords if this is 
            'ever requested.
            document.SecuritySettings.OwnerPassword = "<PDF_OWNER_PASSWORD>"

            ' No user password is set, so the file opens without one. The settings below only
            ' limit copying, editing, annotating and page assembly.
            document.SecurityHandler.SetEncryptionToV2With128Bits()
            document.SecuritySettings.PermitExtractContent = False
            document.SecuritySettings.PermitModifyDocument = False
            document.SecuritySettings.PermitAnnotations = False
            document.SecuritySettings.PermitAssembleDocument = False

            document.Save(fileName)
        End Sub

#End Region 'Create Document

#Region "Output Blocks"

        Private Sub OutputAddressBlock(ByVal graph As Graphics)

            'Setup the font that will be used for the first line
            Dim occupierFont As New Font("Arial", 38, FontStyle.Regular, GraphicsUnit.Point)
            graph.DrawString(_certificate.Site.Occupier, occupierFont, Brushes.Black, 202, 548)
            occupierFont.Dispose()

            'Setup the font that will be used for the address
            Dim addressFont As New Font("Arial", 38, FontStyle.Bold, GraphicsUnit.Point)
            'Setup the initial line offset for the address
            Dim lastEndPos As Integer = 605

            ' Each non-empty line advances 57 px and empty fields are skipped, so the address has
            ' no gaps. For example, Name at 605, an empty Address1, then Address2 at 662.
            lastEndPos = OutputAddressLine(graph, addressFont, _certificate.Site.Name, lastEndPos)
            lastEndPos = OutputAddressLine(graph, addressFont, _certificate.Site.Address1, lastEndPos)
            lastEndPos = OutputAddressLine(graph, addressFont, _certificate.Site.Address2, lastEndPos)
            lastEndPos = OutputAddressLine(graph, addressFont, _certificate.Site.Address3, lastEndPos)
            lastEndPos = OutputAddressLine(graph, addressFont, _certificate.Site.Address4, lastEndPos)
            lastEndPos = OutputAddressLine(graph, addressFont, _certificate.Site.Postcode, lastEndPos)
            addressFont.Dispose()

            'Setup the font that will be used for the Report Reference Number
            If Not String.IsNullOrEmpty(_reportReferenceNumber) Then
                Dim rrnFont As Font = New Font("Arial", 52, FontStyle.Regular, GraphicsUnit.Point)
                ' The reference number is drawn only when one is supplied, in a larger 52 pt font
                ' at the top right.
                graph.DrawString(_reportReferenceNumber, rrnFont, Brushes.Black, 2530, 645)
                rrnFont.Dispose()
            End If

        End Sub

        ''' <summary>
        ''' Returns the position unchanged when the field is Nothing or empty. The caller relies on
        ''' this to close up missing lines.
        ''' </summary>
        Private Function OutputAddressLine(ByVal graph As Graphics, ByVal addressFont As Font, ByVal field As String, ByVal curPos As Integer) As Integer

            If Not String.IsNullOrEmpty(field) Then
                graph.DrawString(field, addressFont, Brushes.Black, 202, curPos)
                curPos += 57
            End If

            Return curPos
        End Function

        Private Sub OutputTechnicalBlock(ByVal graph As Graphics)

            'Setup the font that will be used for the displayed value
            Dim addressFont As New Font("Arial", 32, FontStyle.Regular, GraphicsUnit.Point)

            'Output the different stages
            graph.DrawString("This tells you technical information about how energy", addressFont, Brushes.Black, 197, 4010)
            graph.DrawString("is used in this building. Consumption data based on", addressFont, Brushes.Black, 197, 4060)

            If _certificate.HasEstimatedValues Then
                graph.DrawString("Estimated.", addressFont, Brushes.Black, 197, 4110)
            Else
                graph.DrawString("Actual.", addressFont, Brushes.Black, 197, 4110)
            End If

            'Note: The BR template has a misspelling for gas - see Mantis #89
            Dim heatingFuelName As String = _certificate.HeatingFuel.FuelName
            ' The match ignores case. Only these two fuels are renamed, and any other name is
            ' printed exactly as stored.
            Select Case heatingFuelName.ToLower
                Case "gas"
                    heatingFuelName = "Natural Gas"
                Case "smokeless fuel"
                    heatingFuelName = "Smokeless Fuel (inc Coke)"
            End Select

            'Output the details from the Site object
            graph.DrawString(heatingFuelName, addressFont, Brushes.Black, 615, 4188)
            graph.DrawString(_certificate.Site.InternalEnvironment.ToString(), addressFont, Brushes.Black, 705, 4250)

            'Output the total floor area based on the benchmark floor area
            graph.DrawString(_calculations.TotalBenchmarkFloorArea.ToString("f0"), addressFont, Brushes.Black, 810, 4313)
            ' The asset rating is printed only when a previous EPC is recorded. Otherwise the
            ' field shows N/A.
            If _certificate.PreviousData.HasEPC Then
                graph.DrawString(_certificate.PreviousData.AssetRating.ToString("f0"), addressFont, Brushes.Black, 515, 4371)
            Else
                graph.DrawString("N/A", addressFont, Brushes.Black, 515, 4371)
            End If
            addressFont.Dispose()

        End Sub

        Private Sub OutputTechnicalTable(ByVal graph As Graphics)

            Dim tableFont As New Font("Arial", 32, FontStyle.Bold, GraphicsUnit.Point)
            Dim column1Position As Integer = 990
            Dim column2Position As Integer = 1205
            ' Table rows are 84 px apart. Densities are rounded to whole numbers and percentages
            ' to one decimal place.
            Dim tableLine1 As Integer = 4605
            Dim tableLine2 As Integer = 4689
            Dim tableLine3 As Integer = 4773

            'Output the thermal code density
            graph.DrawString(_calculations.TotalThermalDensity.ToString("f0"), tableFont, Brushes.Black, column1Position, tableLine1)

            'Output the electrical code density
            graph.DrawString(_calculations.TotalElectricalDensity.ToString("f0"), tableFont, Brushes.Black, column2Position, tableLine1)

            'Output the thermal composite density
            graph.DrawString(_calculations.CompositeThermalDensity.ToString("f0"), tableFont, Brushes.Black, column1Position, tableLine2)

            'Output the electrical composite density
            graph.DrawString(_calculations.CompositeElectricityDensity.ToString("f0"), tableFont, Brushes.Black, column2Position, tableLine2)

            'Output the thermal renewable percentage
            graph.DrawString(String.Format("{0:f1}%", _calculations.TotalRenewableThermalPercentage), tableFont, Brushes.Black, column1Position, tableLine3)

            'Output the electrical renewable percentage
            graph.DrawString(String.Format("{0:f1}%", _calculations.TotalRenewableElectricityPercentage), tableFont, Brushes.Black, column2Position, tableLine3)
            tableFont.Dispose()

        End Sub

        Private Sub OutputAdministrativeBlock(ByVal graph As Graphics)

            Dim adminFont As New Font("Arial", 32, FontStyle.Regular, GraphicsUnit.Point)
            Dim elementPosition As Integer = 2195

            'The application name is ALWAYS at line one
            graph.DrawString(_applicationName, adminFont, Brushes.Black, elementPosition, 4083)

            graph.DrawString(_certificate.Site.PropertyReferenceNumber, adminFont, Brushes.Black, elementPosition, 4143)
            graph.DrawString(_certificate.Assessor.Name, adminFont, Brushes.Black, elementPosition, 4203)
            graph.DrawString(_certificate.Assessor.AssessorNumber, adminFont, Brushes.Black, elementPosition, 4263)
            graph.DrawString(_certificate.Assessor.AccreditingBody, adminFont, Brushes.Black, elementPosition, 4323)
            graph.DrawString(_certificate.Assessor.Employer, adminFont, Brushes.Black, elementPosition, 4383)
            graph.DrawString(_certificate.Assessor.Address1, adminFont, Brushes.Black, elementPosition, 4443)
            ' The issue date is taken from the machine clock when Generate runs, not from the
            ' certificate data.
            graph.DrawString(Date.Today.ToString("dd-MM-yyyy"), adminFont, Brushes.Black, elementPosition, 4503)
            graph.DrawString(_certificate.NominatedDate.ToString("dd-MM-yyyy"), adminFont, Brushes.Black, elementPosition, 4563)
            ' Valid until is the nominated date plus one year, less one day, so the period covers
            ' exactly one year inclusive.
            graph.DrawString(_certificate.NominatedDate.AddYears(1).AddDays(-1).ToString("dd-MM-yyyy"), adminFont, Brushes.Black, elementPosition, 4623)
            graph.DrawString(_certificate.Assessor.Disclosures, adminFont, Brushes.Black, elementPosition, 4683)
            adminFont.Dispose()

        End Sub

        Private Sub OutputWarningBlocks(ByVal graph As Graphics)

            'Note: The broken document does not show font substitution but the wording looks different to the intended template - see Mantis #88
            Dim warningFont As New Font("Arial", 35, FontStyle.Regular, GraphicsUnit.Point)
            graph.DrawString("This is a Display Energy Certificate as defined in SI 2007/991 as amended", warningFont, Brushes.Black, 1585, 4010)
            graph.DrawString("Recommendations for improving the energy efficiency of the building are", warningFont, Brushes.Black, 1585, 4750)
            graph.DrawString("contained in the accompanying Advisory Report.", warningFont, Brushes.Black, 1585, 4810)
            warningFont.Dispose()

        End Sub

        Private Sub OutputRatingBlock(ByVal graph As Graphics)

            'Obtain the correct rectangle that notes where the coloured area goes
            Dim backgroundRect As Rectangle = GetGradeRectangle(_calculations.OperationalRating)
            Dim borderPen As New Pen(Color.Black, 10)

            Dim ratingBgrBrush As Brush = New SolidBrush(GetRatingColor(_calculations.OperationalRating))

            'Draw the backdrop 
            graph.DrawRectangle(borderPen, backgroundRect)

            DrawTriangle(graph, _calculations.OperationalRating, borderPen, ratingBgrBrush)

            'The text needs to be offset relative to the nominated rating
            Dim offset As Size = GetRatingOffset(_calculations.OperationalRating)

            'Calculate the position of the text and then offset it so it sits above the red triangle
            Dim textPoint As Point = Point.Add(New Point(875, 1801), offset)
            textPoint.Offset(39, -25)
            Dim ratingFont As New Font("Arial", 200, System.Drawing.FontStyle.Bold)

            Dim drawPath As New Drawing2D.GraphicsPath()

            'Create a black border around the text by using a GraphicsPath to create the text outline
            drawPath.AddString(_calculations.OperationalRating.ToString(), ratingFont.FontFamily, 1, 255, textPoint, StringFormat.GenericTypographic)

            'Write the text (filled with the rating colour)
            graph.FillPath(ratingBgrBrush, drawPath)

            ' A thinner pen than the 10 px backdrop border, so the outline does not swallow the
            ' filled digits.
            borderPen.Dispose()
            borderPen = New Pen(Color.Black, 3)

            'Draw the outline around the text (GDI is the only way to draw this outline at the moment)
            graph.DrawPath(borderPen, drawPath)
            borderPen.Dispose()
            ratingBgrBrush.Dispose()
            ratingFont.Dispose()
            drawPath.Dispose()

        End Sub

        ''' <summary>
        ''' The band limits 25, 50, 75, 100, 125, 150 and above are repeated in GetRatingOffset and
        ''' GetRatingColor, and all three must change together. Zero and negative ratings fall into
        ''' the first band.
        ''' </summary>
        Private Overloads Function GetGradeRectangle(ByVal rating As Integer) As Rectangle
            Dim gradeRect As Rectangle
            Select Case rating
                Case Is <= 25
                    gradeRect = New Rectangle(202, 1791, 545, 228)
                Case Is <= 50
                    gradeRect = New Rectangle(202, 2053, 678, 228)
                Case Is <= 75
                    gradeRect = New Rectangle(202, 2316, 819, 228)
                Case Is <= 100
                    gradeRect = New Rectangle(202, 2578, 946, 228)
                Case Is <= 125
                    gradeRect = New Rectangle(202, 2897, 1084, 228)
                Case Is <= 150
                    gradeRect = New Rectangle(202, 3159, 1217, 228)
                Case Else
                    gradeRect = New Rectangle(202, 3422, 1365, 228)
            End Select

            Return gradeRect
        End Function

        Private Sub DrawTriangle(ByVal graph As Graphics, ByVal rating As Integer, ByVal orPen As Pen, ByVal orBrush As Brush)

            Dim offset As Size = GetRatingOffset(rating)
            ' Five points form an arrow pointing left from (772, 1915), sized for the top band and
            ' shifted by the band offset.
            Dim ratingPolygon() As Point = _
            { _
                Point.Add(New Point(772, 1915), offset), _
                Point.Add(New Point(875, 1821), offset), _
                Point.Add(New Point(909, 1821), offset), _
                Point.Add(New Point(909, 2009), offset), _
                Point.Add(New Point(875, 2009), offset) _
            }

            'Draw the triangle to indicate which grade this is
            graph.FillPolygon(orBrush, ratingPolygon)
            graph.DrawPolygon(orPen, ratingPolygon)

        End Sub

        ''' <summary>
        ''' The first band has a zero offset, so the fixed coordinates in DrawTriangle and
        ''' OutputRatingBlock are positions for the top band. Every other band shifts them by this
        ''' amount.
        ''' </summary>
        Private Overloads Shared Function GetRatingOffset(ByVal rating As Integer) As Size
            Dim offsetSize As Size
            Select Case rating
                Case Is <= 25
                    offsetSize = New Size(0, 0)
                Case Is <= 50
                    offsetSize = New Size(143, 262)
                Case Is <= 75
                    offsetSize = New Size(291, 524)
                Case Is <= 100
                    offsetSize = New Size(434, 786)
                Case Is <= 125
                    offsetSize = New Size(562, 1096)
                Case Is <= 150
                    offsetSize = New Size(710, 1358)
                Case Else
                    offsetSize = New Size(858, 1620)
            End Select

            Return offsetSize
        End Function

        Private Overloads Function GetRatingColor(ByVal rating As Integer) As Color
            Dim orColor As Color
            Select Case rating
                Case Is <= 25
                    'Dark Green
                    orColor = Color.FromArgb(0, 121, 44)
                Case Is <= 50
                    'Light Green
                    orColor = Color.FromArgb(1, 162, 69)
                Case Is <= 75
                    'Yellow Green
                    orColor = Color.FromArgb(152, 189, 13)
                Case Is <= 100
                    'Yellow
                    orColor = Color.FromArgb(255, 204, 1)
                Case Is <= 125
                    'Light Amber
                    orColor = Color.FromArgb(247, 179, 98)
                Case Is <= 150
                    'Amber
                    orColor = Color.FromArgb(239, 127, 1)
                Case Else
                    'Red
                    orColor = Color.FromArgb(230, 0, 28)
            End Select

            Return orColor
        End Function

        Private Sub OutputPreviousBlock(ByVal graph As Graphics)

            'Setup the font that will be used for the displayed value
            Dim addressFont As New Font("Arial", 32, FontStyle.Regular, GraphicsUnit.Point)

            'Draw this bar
            DrawGraphBar(graph, _calculations.OperationalRating, 3254)
            ' Rows are 137 px apart (3254, 3391, 3528), with the current certificate on top. Each
            ' date label sits 38 px below its bar's top.
            graph.DrawString(_certificate.NominatedDate.ToString("MM-yyyy"), addressFont, Brushes.Black, 2300, 3292)

            'Draw the most recent bar
            'Note: there is a bug in the flash version that the dates are incorrect - see Mantis #90
            If _certificate.PreviousData.Certificate1.HasCertificate Then
                DrawGraphBar(graph, _certificate.PreviousData.Certificate1.OperationalRating, 3391)
                graph.DrawString(_certificate.PreviousData.Certificate1.NominatedDate.ToString("MM-yyyy"), addressFont, Brushes.Black, 2300, 3429)
            End If

            If _certificate.PreviousData.Certificate2.HasCertificate Then
                DrawGraphBar(graph, _certificate.PreviousData.Certificate2.OperationalRating, 3528)
                graph.DrawString(_certificate.PreviousData.Certificate2.NominatedDate.ToString("MM-yyyy"), addressFont, Brushes.Black, 2300, 3566)
            End If
            addressFont.Dispose()

        End Sub

        ''' <summary>
        ''' Bars are 3.4 px per rating point and capped at 680 px, so ratings of 200 and above all
        ''' draw full width. For example, a rating of 85 gives 289 px.
        ''' </summary>
        Private Sub DrawGraphBar(ByVal graph As Graphics, ByVal thisRating As Integer, ByVal yOrigin As Integer)

            'The maximum width is 680 normally (for a rating of 200)
            Dim barWidth As Integer = CInt(3.4 * thisRating)
            If barWidth > 680 Then barWidth = 680

            'Draw the main rectangle
            Dim thisRect As New Rectangle(2530, yOrigin, barWidth, 124)
            Dim barBrush As Brush = New SolidBrush(GetRatingColor(thisRating))
            graph.FillRectangle(barBrush, thisRect)

            Dim barPen As New Pen(Color.Black)

            Dim ratingBrush As Brush = New SolidBrush(Color.White)

            Dim drawPath As New Drawing2D.GraphicsPath()

            'The text is always 33 from the Y origin
            Dim textPoint As New Point(2518 + 45, yOrigin + 33)
            ' The number is filled white with a black outline so it reads on every band colour,
            ' including past the end of a short bar.
            Dim arialFamily As New FontFamily("Arial")
            drawPath.AddString(thisRating.ToString(), arialFamily, 1, 53, textPoint, StringFormat.GenericTypographic)
            graph.FillPath(ratingBrush, drawPath)
            graph.DrawPath(barPen, drawPath)
            arialFamily.Dispose()
            drawPath.Dispose()
            ratingBrush.Dispose()
            barPen.Dispose()
            barBrush.Dispose()
        End Sub

        Private Sub OutputCO2Block(ByVal graph As Graphics)

            'Work out the maximum CO2 value between the three series
            Dim scaleMax As Integer = DetermineScaleMax()

            'MAp out the key to the chart
            Dim keyFont As New Font("Arial", 22, FontStyle.Regular, GraphicsUnit.Point)

            graph.DrawString(scaleMax.ToString(), keyFont, Brushes.Black, 2352, 1783)
            ' Key labels mark the top, two thirds and one third of the scale. For example,
            ' scaleMax 90 gives 90, 60 and 30. CInt rounds halves to even.
            graph.DrawString(CInt(scaleMax * 2 / 3).ToString(), keyFont, Brushes.Black, 2352, 2004)
            graph.DrawString(CInt(scaleMax * 1 / 3).ToString(), keyFont, Brushes.Black, 2352, 2229)
            keyFont.Dispose()

            'Add CO2 data for this certificate
            Dim heatingCO2 As Integer = CInt(_calculations.TotalTCO2Thermal)
            Dim electricityCO2 As Integer = CInt(_calculations.TotalTCO2Electrical)
            Dim osrCO2 As Integer = CInt(_calculations.TotalTCO2OSR)

            Dim addressFont As New Font("Arial", 32, FontStyle.Regular, GraphicsUnit.Point)
            ' Columns are 216 px apart, with the current certificate on the right at 2884 and each
            ' older certificate further left. Changing one x origin means moving its date label
            ' too.
            AddCO2Series(graph, scaleMax, heatingCO2, electricityCO2, osrCO2, 2884)
            graph.DrawString(_certificate.NominatedDate.ToString("MM-yyyy"), addressFont, Brushes.Black, 2880, 2650)

            'Add CO2 data for other certificates if available
            If _certificate.PreviousData.Certificate1.HasCertificate Then
                heatingCO2 = CInt(_certificate.PreviousData.Certificate1.TotalCO2Heating)
                electricityCO2 = CInt(_certificate.PreviousData.Certificate1.TotalCO2Electrical)
                osrCO2 = CInt(_certificate.PreviousData.Certificate1.LZCSavings)

                'BR series
                AddCO2Series(graph, scaleMax, heatingCO2, electricityCO2, osrCO2, 2668)

                graph.DrawString(_certificate.PreviousData.Certificate1.NominatedDate.ToString("MM-yyyy"), addressFont, Brushes.Black, 2664, 2650)
            End If

            If _certificate.PreviousData.Certificate2.HasCertificate Then
                heatingCO2 = CInt(_certificate.PreviousData.Certificate2.TotalCO2Heating)
                electricityCO2 = CInt(_certificate.PreviousData.Certificate2.TotalCO2Electrical)
                osrCO2 = CInt(_certificate.PreviousData.Certificate2.LZCSavings)

                'This is the HER series
                AddCO2Series(graph, scaleMax, heatingCO2, electricityCO2, osrCO2, 2452)

                graph.DrawString(_certificate.PreviousData.Certificate2.NominatedDate.ToString("MM-yyyy"), addressFont, Brushes.Black, 2444, 2650)
            End If
            addressFont.Dispose()

        End Sub

        ''' <summary>
        ''' The scale top is the largest heating-plus-electricity total across the current
        ''' certificate and both previous ones, in whole tonnes. Math.Round rounds halves to the
        ''' nearest even number.
        ''' </summary>
        Private Function DetermineScaleMax() As Integer

            'Get the three total values from the three certificates (need to calculate the value for the older certificate since this is not stored)
            Dim firstValue As Double = Math.Round(_calculations.TotalTCO2Electrical + _calculations.TotalTCO2Thermal, 0)
            Dim secondValue As Double = Math.Round(_certificate.PreviousData.Certificate1.TotalCO2Electrical + _certificate.PreviousData.Certificate1.TotalCO2Heating)
            Dim thirdValue As Double = Math.Round(_certificate.PreviousData.Certificate2.TotalCO2Electrical + _certificate.PreviousData.Certificate2.TotalCO2Heating)

            'Find out the maximum value for all three certificates
            Dim scaleTopValue As Integer = CInt(Math.Max(firstValue, Math.Max(secondValue, thirdValue)))

            'Get the three LZC savings values for the three certificates
            Dim firstLZC As Double = Math.Round(_calculations.TotalTCO2OSR)
            Dim secondLZC As Double = Math.Round(_certificate.PreviousData.Certificate1.LZCSavings)
            Dim thirdLZC As Double = Math.Round(_certificate.PreviousData.Certificate2.LZCSavings)

            Dim scaleLZCValue As Integer = CInt(Math.Max(firstLZC, Math.Max(secondLZC, thirdLZC)))

            ' LZC savings are drawn below the baseline, so the scale is widened until the largest
            ' LZC value is at most one sixth of it. For example, a top of 120 with LZC 30 gives 30
            ' > 20, so the scale becomes 180 and the LZC bar is CInt(30 / 180 * 669) = 112 px
            ' deep.
            If scaleLZCValue > (scaleTopValue / 6) Then scaleTopValue = (scaleLZCValue * 6)

            ' A scale of zero would make every height in AddCO2Series 0 / 0 = NaN, and CInt(NaN)
            ' throws. It would also print three zero key labels.
            If scaleTopValue = 0 Then scaleTopValue = 1

            Return scaleTopValue

        End Function

        ''' <summary>
        ''' Full scale is 669 px above the baseline at 2464. Heating is stacked up from the
        ''' baseline, electricity on top of heating, and LZC hangs down from 4 px below it. For
        ''' example, scaleMax 180 with heating 60 gives CInt(60 / 180 * 669) = 223 px.
        ''' </summary>
        Private Sub AddCO2Series(ByVal graph As Graphics, ByVal scaleMax As Integer, ByVal heatingCO2 As Integer, ByVal electricityCO2 As Integer, ByVal osrCO2 As Integer, ByVal xOrigin As Integer)

            Dim yOrigin As Integer = 2464

            'Work out the LZC data 
            Dim lzcHeight As Integer = CInt((osrCO2 / scaleMax) * 669)
            Dim lzcRectangle As New Rectangle(xOrigin, yOrigin + 4, 186, lzcHeight)
            Dim lzcBrush As Brush = New SolidBrush(Color.FromArgb(156, 157, 159))
            graph.FillRectangle(lzcBrush, lzcRectangle)
            lzcBrush.Dispose()

            'Work out the heating data
            Dim heatingHeight As Integer = CInt((heatingCO2 / scaleMax) * 669)
            Dim heatingRectangle As New Rectangle(xOrigin, yOrigin - heatingHeight, 186, heatingHeight)
            Dim heatingBrush As Brush = New SolidBrush(Color.FromArgb(0, 111, 191))
            graph.FillRectangle(heatingBrush, heatingRectangle)
            heatingBrush.Dispose()

            'Work out the electricity data 
            yOrigin -= heatingHeight
            Dim electricityHeight As Integer = CInt((electricityCO2 / scaleMax) * 669)
            Dim electricityRectangle As New Rectangle(xOrigin, yOrigin - electricityHeight, 186, electricityHeight)
            Dim electricityBrush As Brush = New SolidBrush(Color.FromArgb(136, 207, 237))
            graph.FillRectangle(electricityBrush, electricityRectangle)
            electricityBrush.Dispose()

        End Sub

#End Region 'Output Blocks

#Region "Printing"

        ''' <summary>
        ''' Each document printed from here redraws _image, so this object must not be disposed
        ''' before printing finishes.
        ''' </summary>
        Public Overrides Function CreatePrintDocument() As PrintDocument
            Dim draftPrintDocument As New PrintDocument

            AddHandler draftPrintDocument.PrintPage, AddressOf PrintDocument_PrintPage

            Return draftPrintDocument
        End Function

        ''' <summary>
        ''' The whole certificate is stretched to the page bounds, and printing always stops after
        ''' one page.
        ''' </summary>
        Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)

            'Print the complete Certificate template (which includes the data blocks)
            e.Graphics.DrawImage(_image, e.PageBounds.Left, e.PageBounds.Top, e.PageBounds.Width, e.PageBounds.Height)

            'We only want one page to print!
            e.HasMorePages = False
        End Sub

#End Region 'Printing

#Region "IDisposable Support"
        Private disposedValue As Boolean = False

        ''' <summary>
        ''' Only _image is released. Later calls do nothing, because disposedValue stays True.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If _image IsNot Nothing Then
                        _image.Dispose()
                    End If
                End If

            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
