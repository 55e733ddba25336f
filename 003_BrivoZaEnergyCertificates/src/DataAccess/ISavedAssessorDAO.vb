' Declares saved assessor persistence: full and offline lists as BindingLists, Add with or without
' a preserveId flag, and update and delete by id; unlike the record DAOs it has no lock check.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects

Namespace DataAccess

    ''' <summary>
    ''' Saved assessor database access object.
    ''' </summary>
    Public Interface ISavedAssessorDAO

        Function LoadSavedAssessors() As BindingList(Of SavedAssessor)

        Function LoadOfflineSavedAssessors() As BindingList(Of SavedAssessor)

        Sub Add(ByVal item As SavedAssessor, ByVal preserveId As Boolean)

        Sub Add(ByVal item As SavedAssessor)

        Sub Update(ByVal item As SavedAssessor)

        Sub Delete(ByVal id As Int32)

    End Interface

End Namespace
