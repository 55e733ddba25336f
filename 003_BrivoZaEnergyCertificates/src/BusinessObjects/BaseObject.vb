' Provides property-change notification and a per-property error table exposed through
' IDataErrorInfo, for objects that validate themselves as values are set. Subclasses call SetError
' or CheckFieldIsPopulated from their validators. Bindings then read each error through the
' indexer and the overall state through Error or HasErrors.
Imports System.ComponentModel

Namespace BusinessObjects

    Public Class BaseObject
        Implements INotifyPropertyChanged
        Implements IDataErrorInfo

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Maps a property name to its message; only non-empty messages are stored, so a key that
        ''' is present means an error.
        ''' </summary>
        Private _errors As New Hashtable()

        Protected Sub OnPropertyChanged(ByVal propertyName As String)
            ' Raise event in a thread safe way
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#Region " Error handling "

        Protected Sub SetError(ByVal propertyName As String, ByVal errorText As String)
            If Not String.IsNullOrEmpty(errorText) Then
                _errors(propertyName) = errorText
            Else
                _errors.Remove(propertyName)
            End If
        End Sub

        Protected Function GetError(ByVal propertyName As String) As String
            If _errors.Contains(propertyName) Then
                Return CStr(_errors(propertyName))
            Else
                Return String.Empty
            End If
        End Function

        Protected Sub ClearErrors()
            _errors.Clear()
        End Sub

        Protected ReadOnly Property HasErrors() As Boolean
            Get
                ' True whenever any entry exists, because only non-empty messages are stored.
                Return Not String.IsNullOrEmpty(DirectCast(Me, IDataErrorInfo).Error)
            End Get
        End Property

        Private ReadOnly Property IDataErrorInfo_Error() As String Implements System.ComponentModel.IDataErrorInfo.Error
            Get
                ' Return first error
                If _errors.Count > 0 Then
                    ' Hashtable enumeration order is not insertion order, so when several errors
                    ' exist, which message comes back is not fixed.
                    For Each errorText As String In _errors.Values
                        Return errorText
                    Next
                    Return String.Empty
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Private ReadOnly Property IDataErrorInfo_Item(ByVal columnName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
            Get
                ' A property with no entry yields Nothing here, whereas GetError returns
                ' String.Empty.
                Return CStr(_errors(columnName))
            End Get
        End Property

        ''' <summary>
        ''' Nothing and empty strings fail, while whitespace-only text passes; the returned Boolean
        ''' lets callers run further checks only on populated values.
        ''' </summary>
        Protected Function CheckFieldIsPopulated(ByVal fieldValue As String, ByVal fieldName As String, ByVal errorMessage As String) As Boolean
            If String.IsNullOrEmpty(fieldValue) Then
                SetError(fieldName, errorMessage)
                Return False
            Else
                SetError(fieldName, String.Empty)
                Return True
            End If
        End Function

#End Region

    End Class

End Namespace
