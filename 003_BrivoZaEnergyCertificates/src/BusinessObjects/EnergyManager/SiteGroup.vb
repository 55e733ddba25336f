Imports System.ComponentModel

Namespace BusinessObjects.EnergyManager
	''' <summary>
	''' Named site group. Besides ordinary groups, it exposes three shared sentinel instances for
	''' all sites, hidden sites and sites with certificates.
	''' </summary>
	Public Class SiteGroup
		Inherits BusinessObject

	    Private _name As String = ""
	    Private _code As Integer

	#Region " Factory Methods "
		''' <summary>
		''' Shared fields are initialised in declaration order when the type is first used, so each
		''' sentinel is built once and the same instance is returned afterwards.
		''' </summary>
		Private Shared _allSites As SiteGroup = InitialiseAllSites()
		Private Shared _hiddenSites As SiteGroup = InitialiseHiddenSites()
		Private Shared _certificateSites As SiteGroup = InitialiseCertificateSites()

		Private Shared Function InitialiseAllSites() As SiteGroup
			' The inherited Id is set to 0, -1 and -2 to tell the three sentinels apart; Code
			' stays at 0.
			Return New SiteGroup With {.Name = "{All Sites}", .Id = 0}
		End Function

		Private Shared Function InitialiseHiddenSites() As SiteGroup
			Return New SiteGroup With {.Name = "{Hidden Sites}", .Id = -1}
		End Function


		Private Shared Function InitialiseCertificateSites() As SiteGroup
			Return New SiteGroup With {.Name = "{Sites With Certificates}", .Id = -2}
		End Function


		''' <summary>
		''' Each call returns a new list, but it holds the same three shared instances, so editing
		''' the list leaves the sentinels untouched.
		''' </summary>
		Public Shared Function GetSpecialGroups() As BindingList(Of SiteGroup)
			Return New BindingList(Of SiteGroup) From {AllSites, HiddenSites, CertificateSites}
		End Function

	#End Region


        #Region " Properties "

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Unlike the Site setters, this raises OnPropertyChanged even when the value is
                ' unchanged.
                _name = value

                OnPropertyChanged("Name")
            End Set
        End Property


        Public Property Code As Integer
            Get
                Return _code
            End Get
            Set(value As Integer)
                _code = value

                OnPropertyChanged("Code")
            End Set
        End Property


        ''' <summary>
        ''' Compares by reference, so a separately created group with the same name and Id is not
        ''' treated as special.
        ''' </summary>
        Public ReadOnly Property IsSpecialGroup As Boolean
            Get
                Return (Me Is AllSites) Or (Me Is HiddenSites) Or (Me Is CertificateSites)
            End Get
        End Property


        Public Shared ReadOnly Property AllSites As SiteGroup
            Get
                Return _allSites
            End Get
        End Property


        Public Shared ReadOnly Property HiddenSites As SiteGroup
            Get
                Return _hiddenSites
            End Get
        End Property


        Public Shared ReadOnly Property CertificateSites As SiteGroup
            Get
                Return _certificateSites
            End Get
        End Property

        #End Region

    End Class
End Namespace
