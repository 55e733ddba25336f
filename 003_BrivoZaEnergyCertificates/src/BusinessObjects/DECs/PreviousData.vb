' Groups the previous-certificate inputs: two PreviousCertificateData instances, an EPC flag and
' an asset rating. The constructor creates both certificates, so they are not Nothing unless they
' are replaced. Clearing the EPC flag resets the rating through its own property, which
' revalidates it and raises its notification.
Namespace BusinessObjects.DECs
Public Class PreviousData
    Inherits BaseObject

#Region "Members"
    Private _certificate1 As PreviousCertificateData
    Private _certificate2 As PreviousCertificateData
    Private _hasEPC As Boolean
    Private _assetRating As Integer
#End Region

#Region "Properties"
    Public Property Certificate1 As PreviousCertificateData
        Get
            Return _certificate1
        End Get
        Set(value As PreviousCertificateData)
            _certificate1 = value
            OnPropertyChanged("Certificate1")
        End Set
    End Property
    Public Property Certificate2 As PreviousCertificateData
        Get
            Return _certificate2
        End Get
        Set(value As PreviousCertificateData)
            _certificate2 = value
            OnPropertyChanged("Certificate2")
        End Set
    End Property
    Public Property HasEPC As Boolean
        Get
            Return _hasEPC
        End Get
        Set(value As Boolean)
            _hasEPC = value

            If _hasEPC = False Then
                ' The value is assigned through the AssetRating property, not the field, so 0 is
                ' revalidated and the AssetRating notification fires before the HasEPC one.
                AssetRating = 0
            End If

            OnPropertyChanged("HasEPC")
        End Set
    End Property
    Public Property AssetRating As Integer
        Get
            Return _assetRating
        End Get
        Set(value As Integer)
            _assetRating = value

            ValidateAssetRating()

            OnPropertyChanged("AssetRating")
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
        _certificate1 = New PreviousCertificateData
        _certificate2 = New PreviousCertificateData
    End Sub
#End Region

#Region "IDataErrorInfo"

#Region "Validation"
    Private Sub ValidateAssetRating()
        ' The accepted range is 0 to 999 inclusive.
        If _assetRating < 0 Or _assetRating > 999 Then
            SetError("AssetRating", "Asset rating must between 1 and 999")
        Else
            SetError("AssetRating", String.Empty)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only the asset rating is checked. Validate is not called on the two certificates, so their
    ''' errors do not affect this result.
    ''' </summary>
    Public Function Validate() As Boolean
        ValidateAssetRating()

        Return HasErrors = False
    End Function

#End Region

End Class
End Namespace
