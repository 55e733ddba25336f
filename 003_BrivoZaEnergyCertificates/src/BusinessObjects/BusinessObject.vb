' Base for persisted records, adding an Id, change notification and dirty tracking: any setter
' that calls OnPropertyChanged marks the object as modified. AcceptChanges clears that flag and
' takes a snapshot of every property value, and UndoChanges writes the snapshot back.
' AcceptChanges must therefore run first for an undo to restore anything; without a snapshot,
' UndoChanges only clears the flag.
Imports System.ComponentModel

Namespace BusinessObjects

    Public MustInherit Class BusinessObject
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _originalData As Hashtable
        Private _isDirty As Boolean

#Region " State Management "

        Protected Sub OnPropertyChanged(ByVal propertyName As String)
            _isDirty = True

            'Raise the event
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Sub SaveInitialState()
            _originalData = New Hashtable()

            ' Keyed by descriptor so UndoChanges can write each value back through the same
            ' property.
            For Each descriptor As PropertyDescriptor In TypeDescriptor.GetProperties(Me)
                _originalData.Add(descriptor, descriptor.GetValue(Me))
            Next
        End Sub

        Public Sub UndoChanges()
            If Not (_originalData Is Nothing) Then
                For Each entry As DictionaryEntry In _originalData
                    DirectCast(entry.Key, PropertyDescriptor).SetValue(Me, entry.Value)
                Next
            End If

            ' Cleared after the loop because restoring values through the setters calls
            ' OnPropertyChanged, which sets the flag again.
            _isDirty = False
        End Sub

#End Region

#Region " Properties "

        Private _id As Integer
        Public Property Id() As Integer
            Get
                Return _id
            End Get
            Set(ByVal value As Integer)
                If _id <> value Then
                    _id = value
                    OnPropertyChanged("Id")
                End If
            End Set
        End Property

        Public ReadOnly Property State() As ObjectState
            Get
                ' Id 0 means the record is not yet stored, and this takes priority over the dirty
                ' flag: a new record with edits is still NewRecord.
                If _id = 0 Then
                    Return ObjectState.NewRecord
                ElseIf _isDirty Then
                    Return ObjectState.Modified
                Else
                    Return ObjectState.Unchanged
                End If
            End Get
        End Property

#End Region

#Region " Methods "

        Protected Sub New()
        End Sub

        ''' <summary>
        ''' Clears the dirty state of the business object.
        ''' </summary>
        ''' <remarks>Usually called if object is loaded or saved</remarks>
        Public Sub AcceptChanges()
            _isDirty = False
            SaveInitialState()
        End Sub

#End Region

#Region " Utility functions "

        ''' <summary>
        ''' Truncates to at most length characters: ('abcdef', 4) gives 'abcd' and ('ab', 4) gives
        ''' 'ab'; value must not be Nothing.
        ''' </summary>
        Protected Shared Function EnforceLength(ByVal value As String, ByVal length As Integer) As String
            If value.Length > length Then
                Return value.Substring(0, length)
            Else
                Return value
            End If
        End Function

#End Region

    End Class

End Namespace
