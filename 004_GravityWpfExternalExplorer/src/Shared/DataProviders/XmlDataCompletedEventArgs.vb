' Carries the outcome of loading an XML document to Loaded_XmlDataCompleted handlers. Result holds
' the document, Error the exception, HasError a flag and UserState an optional caller value. Each
' constructor sets all four properties, and the exception constructor is the one that sets
' HasError to True.
Imports System.Xml.Linq

Namespace [Shared].DataProviders

	Public Class XmlDataCompletedEventArgs
		Inherits EventArgs

		#Region "Propriétés privées"
		Private _Result As XDocument
		Private _Error As Exception
		Private _HasError As Boolean
		Private _UserState As Object
		#End Region

		#Region "Contructors"

		Public Sub New(xDocument As XDocument)
			Result = xDocument
			[Error] = Nothing
			HasError = False
            UserState = Nothing
        End Sub

		Public Sub New(xDocument As XDocument, userState As Object)
			Result = xDocument
			[Error] = Nothing
			HasError = False
            Me.UserState = userState
        End Sub

        ''' <summary>
        ''' Result is Nothing here, and DatasProvider treats a null Result as a parse failure and
        ''' falls back to the default tree.
        ''' </summary>
        Public Sub New(ByVal [error] As Exception)
            Result = Nothing
            Me.Error = [error]
            HasError = True
            UserState = Nothing
        End Sub

		#End Region

		#Region "Public Properties"

		' le résultat du téléchargement en cas de réussite
		Public Property Result() As XDocument
			Get
				Return _Result
			End Get
			Set
				_Result = Value
			End Set
		End Property

		' l'exception sera remplie en cas d'échec du téléchargement.
		Public Property [Error]() As Exception
			Get
				Return _Error
			End Get
			Set
				_Error = Value
			End Set
		End Property
		' renvoie true si une erreur est attrapée
		Public Property HasError() As Boolean
			Get
				Return _HasError
			End Get
			Set
				_HasError = Value
			End Set
		End Property

		Public Property UserState() As Object
			Get
				Return _UserState
			End Get
			Set
				_UserState = Value
			End Set
		End Property

		#End Region

	End Class

End Namespace
