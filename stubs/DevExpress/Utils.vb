' Stand-in for DevExpress.Utils, DevExpress.Data and DevExpress.LookAndFeel (DevExpress WinForms):
' the enums, appearance holders and the image collection the program's forms use.
' A form's .resx carries an ImageCollection's images as a PNG strip of 16x16 icons, left to right
' (image i is the square at x = 16 * i), referenced by file:
'   <data name="icIcons.ImageStream" type="System.Resources.ResXFileRef, System.Windows.Forms">
'     <value>Resources/StatusIcons.png;DevExpress.Utils.ImageCollectionStreamer, DevExpress.StandIn</value>
'   </data>
' Built with GenerateResourceUsePreserializedResources, the reader calls New(stream) with the file's bytes.
Imports System.IO

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType = FormatType.None
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property VAlignment As VertAlignment
        Public Property WordWrap As WordWrap
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
    End Class

    Public Class AppearanceObject
        Public Property BackColor As Color = Color.Empty
        Public Property Font As System.Drawing.Font
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
    End Class

    ''' <summary>The images of an ImageCollection as read from a .resx entry: a strip of square icons.</summary>
    <Serializable()>
    Public Class ImageCollectionStreamer
        Public ReadOnly Property Images As New List(Of Image)

        Public Sub New(stream As Stream)
            Using strip As New Bitmap(stream)
                Dim size As Integer = strip.Height
                For x As Integer = 0 To strip.Width - size Step size
                    Images.Add(strip.Clone(New Rectangle(x, 0, size, size), strip.PixelFormat))
                Next
            End Using
        End Sub
    End Class

    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property Images As New List(Of Image)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property ImageStream As ImageCollectionStreamer
            Get
                Return Nothing
            End Get
            Set(value As ImageCollectionStreamer)
                Images.Clear()
                If value IsNot Nothing Then Images.AddRange(value.Images)
            End Set
        End Property

        ''' <summary>The image at the index, or Nothing when there is none (-1 and out of range).</summary>
        Friend Function GetImage(index As Integer) As Image
            If index < 0 OrElse index >= Images.Count Then Return Nothing
            Return Images(index)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.Data

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum

End Namespace

Namespace DevExpress.LookAndFeel

    Public Class UserLookAndFeel
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property UseWindowsXPTheme As Boolean
    End Class

    Public Class DefaultLookAndFeel
        Inherits Component

        Public ReadOnly Property LookAndFeel As New UserLookAndFeel

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

End Namespace
