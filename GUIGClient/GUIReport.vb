' Holds one report record's fields and forwards create, update, delete and criteria operations to
' GGlobal.MGUIGClient, passing itself as the record. AddNew and Update first run Mandatory, which
' checks company code, then code, then label. It stops at the first empty one and records an error
' through GD.Error.Init. Delete's validation always passes, and the criteria loaders and
' DeleteAllCriteria skip validation entirely. AddLinkCriteria splits a comma-separated criteria
' value into chunks of at most 64 characters and links each chunk in turn.
Option Strict Off
Option Explicit On

Imports GBasic
Imports GUIGeski

Friend Class GUIReport
	
	' *******************************************************************************
	' * Gestion des Rapports : Module UI                                            *
	' *******************************************************************************
	
	Private Enum EError
		''' <summary>
		''' These take the values 0, 1 and 2 in declaration order and are passed to Error.Init as
		''' the message index within group 4. Mandatory tests the code before the label, so its test
		''' order differs from this list, and reordering the list changes which message text
		''' appears.
		''' </summary>
		EMandatoryCompanyCode
		EMandatoryLabel
		EMandatoryCode
	End Enum
	
	'//------ DECLARATION DES VARIABLES PRIVEES ------------------------
	Private mvarCompanyCode As New GBString ' Code de la société
	Private mvarCode As New GBString ' Code Rapport
	Private mvarLabel As New GBString ' Libellé
	Private mvarDetail As New GBBoolean ' Tri par carte
	Private mvarCheck As New GBBoolean ' Controle GP Utilisé dans le cas d'insertion de tampon
	
	
	''' <summary>
	''' Class_Initialize does not reset the three Byte fields or mvarRType, so a new record starts
	''' with 0 in each.
	''' </summary>
	Private mvarCumulType As Byte ' Mode de cumul du rapport
	Private mvarCumulType2 As Byte ' Nombre de niveau du rapport
	Private mvarCumulType3 As Byte ' Nombre de niveau du rapport
	
	Private mvarRType As GDeclaration.EReportType ' Type du rapport
	Private mvarCalendarCode As New GBString ' Code du calendrier

	'//----------------------------------------------------------------


	Friend Function AddNew(Optional ByRef GCommit As Boolean = False) As Boolean
		
		' ************************************************************
		' * Method : AddNew                                          *
		' *----------------------------------------------------------*
		' * Description : Créer un nouvel enregistrement Rapport    *
		' ************************************************************
		
		Dim GResult As Boolean
		
		GResult = True
		
		GResult = ValidateAddNew
		
		If GResult Then
			' Nothing reaches the client layer unless company code, code and label are all
			' non-empty.
			GResult = GGlobal.MGUIGClient.AddNewReport(Me, GCommit)
		End If
		AddNew = GResult
		
	End Function
	
	Friend Function AddLinkCriteria(ByRef Criteria As GUIGeski.GDeclaration.EReportCriteria, ByRef CVALUE As GReportClient.GCriteria, Optional ByRef CriteriaType As GUIGeski.GDeclaration.ECriteriaType = GUIGeski.GDeclaration.ECriteriaType.ClientCriteria, Optional ByRef GCommit As Boolean = False) As Boolean
		
		' ************************************************************
		' * Method : AddLinkCriteria                                 *
		' *----------------------------------------------------------*
		' * Description : Créer l'association entre un rapport et un *
		' *               critère.                                   *
		' *----------------------------------------------------------*
		' * Paramètres d'entrée : - Criteria,   Type de critère      *
		' *                       - CVALUE,     Valeur du critère    *
		' *                       - CriteriaType, Type de la valeur  *
		' ************************************************************
		
		Dim GResult As Boolean
		' Working copy of the comma list; each pass removes the items already placed in a chunk.
		Dim GCommaListCriteria As New GBString
		
		Dim GCriteria As String = ""
		Dim GExtractCriteria As String = ""
		Dim GSaveCriteria As String = ""
		
		GResult = ValidateAddNew
		If GResult Then
			
			' The caller's CVALUE is overwritten with each chunk before it is linked, so
			' afterwards it holds only the last chunk sent.
			GCommaListCriteria.Value = CVALUE.Value.Value
			
			Do 
				
				' Détacher un critère
				GCommaListCriteria.Separate(",", GCriteria, GExtractCriteria)
				
				' Concaténer le critère
				GSaveCriteria = GSaveCriteria & IIf(GSaveCriteria = "", "", ",") & GCriteria
				
				' An item is accepted into the current chunk while the chunk stays at 64
				' characters or less. A single item longer than 64 is still accepted on its own
				' (GSaveCriteria = GCriteria) so the loop cannot stall. For example, with three
				' 30-character items A, B and C, A,B (61 characters) is accepted. Adding C gives
				' 92 characters, so C is rejected and left in the list for the next chunk.
				If Len(GSaveCriteria) <= 64 Or GSaveCriteria = GCriteria Then
					CVALUE.Value.Value = GSaveCriteria
					GCommaListCriteria.Value = GExtractCriteria
				End If
				
				' Faire un lien avec le critère s'il n'y a plus de critères ou la taille est supérieur à 64
				If GExtractCriteria = "" Or Len(GSaveCriteria) > 64 Then
					
					' The chunk is reset before linking so the next pass starts from the rejected
					' or remaining items. In the example, A,B is linked first and then C on its
					' own.
					GSaveCriteria = ""
					' Each chunk is linked with the same Criteria and CriteriaType, so one logical
					' list may become several links.
					GResult = GGlobal.MGUIGClient.AddLinkCriteria(Me, Criteria, CVALUE, CriteriaType, GCommit)
					
					' The loop ends when the list is used up or a link fails. Chunks linked before
					' a failure are not undone here.
					If GCommaListCriteria.Value = "" Or Not GResult Then
						Exit Do
					End If
					
				End If
				
			Loop 
			
		End If
		
		AddLinkCriteria = GResult
		
	End Function
	
	Friend Function LoadCriteria(ByVal Criteria As GUIGeski.GDeclaration.EReportCriteria, ByVal CValues As GReportClient.GCollectionGCriteria) As Boolean
		
		' ************************************************************
		' * Method : LoadCriteria                                    *
		' *----------------------------------------------------------*
		' * Description : Charge les critères pour un type de critère*
		' *               spécifié                                   *
		' ************************************************************
		Dim GResult As Boolean
		
		GResult = True
		
		If GResult Then
			' There is no validation: the client layer fills CValues with the values stored for
			' this single criterion type.
			GResult = GGlobal.MGUIGClient.LoadCriteria(Me, Criteria, CValues)
		End If
		
		LoadCriteria = GResult
		
	End Function
	
	Friend Function LoadStatCode(ByRef CValues As Collection) As Boolean
		
		' ************************************************************
		' * Method : LoadStatCode                                    *
		' *----------------------------------------------------------*
		' * Description : Charge les codes statistiques de GCalc     *
		' ************************************************************
		Dim GResult As Boolean
		
		GResult = True
		
		If GResult Then
			' CValues is passed ByRef, so the client layer may replace the collection as well as
			' fill it.
			GResult = GGlobal.MGUIGClient.LoadStatCode(Me, CValues)
		End If
		
		LoadStatCode = GResult
		
	End Function
	
	Friend Function Delete(Optional ByRef GCommit As Boolean = False) As Boolean
		
		' ************************************************************
		' * Method : Delete                                          *
		' *----------------------------------------------------------*
		' * Description : Suprimer un enregistrement Rapports       *
		' ************************************************************
		
		Dim GResult As Boolean
		
		GResult = True
		
		GResult = ValidateDelete
		If GResult Then
			' ValidateDelete always returns True, so this call is made even when the code fields
			' are empty.
			GResult = GGlobal.MGUIGClient.DeleteReport(Me, GCommit)
		End If
		Delete = GResult
		
	End Function
	
	Friend Function DeleteAllCriteria(Optional ByRef GCommit As Boolean = False) As Boolean
		
		Dim GResult As Boolean
		
		GResult = True
		
		If GResult Then
			' Removes every criteria link of this report without any field checks. It is the only
			' way to clear links before re-adding them through AddLinkCriteria.
			GResult = GGlobal.MGUIGClient.DeleteAllCriteria(Me, GCommit)
		End If
		
		DeleteAllCriteria = GResult
		
	End Function
	
	Function Update(Optional ByRef GCommit As Boolean = False) As Boolean
		
		' ************************************************************
		' * Method : Update                                          *
		' *----------------------------------------------------------*
		' * Description : Modifier un enregistrement Rapports       *
		' ************************************************************
		Dim GResult As Boolean
		
		GResult = True
		
		GResult = ValidateUpdate
		If GResult Then
			' Uses the same Mandatory checks as AddNew.
			GResult = GGlobal.MGUIGClient.UpdateReport(Me, GCommit)
		End If
		Update = GResult
		
	End Function
	Public Property RType() As GDeclaration.EReportType
		Get
			RType = mvarRType
		End Get
		Set(ByVal Value As GDeclaration.EReportType)
			mvarRType = Value
		End Set
	End Property
	Public Property CumulType() As Byte
		Get
			CumulType = mvarCumulType
		End Get
		Set(ByVal Value As Byte)
			mvarCumulType = Value
		End Set
	End Property
	Public Property CumulType2() As Byte
		Get
			CumulType2 = mvarCumulType2
		End Get
		Set(ByVal Value As Byte)
			mvarCumulType2 = Value
		End Set
	End Property
	Public Property CumulType3() As Byte
		Get
			CumulType3 = mvarCumulType3
		End Get
		Set(ByVal Value As Byte)
			mvarCumulType3 = Value
		End Set
	End Property
	''' <summary>
	''' The getter returns the held object itself, so Label.Value = "x" changes this record
	''' directly. The setter swaps in another object, which may be shared with the caller.
	''' </summary>
	Public Property Label() As GBString
		Get
			Label = mvarLabel
		End Get
		Set(ByVal Value As GBString)
			mvarLabel = Value
		End Set
	End Property
	Public Property detail() As GBBoolean
		Get
			detail = mvarDetail
		End Get
		Set(ByVal Value As GBBoolean)
			mvarDetail = Value
		End Set
	End Property
	Public Property Check() As GBBoolean
		Get
			Check = mvarCheck
		End Get
		Set(ByVal Value As GBBoolean)
			mvarCheck = Value
		End Set
	End Property
	Public Property Code() As GBString
		Get
			Code = mvarCode
		End Get
		Set(ByVal Value As GBString)
			mvarCode = Value
		End Set
	End Property
	
	Public Property CompanyCode() As GBString
		Get
			CompanyCode = mvarCompanyCode
		End Get
		Set(ByVal Value As GBString)
			mvarCompanyCode = Value
		End Set
	End Property
	
	Public Property CalendarCode() As GBString
		Get
			CalendarCode = mvarCalendarCode
		End Get
		Set(ByVal Value As GBString)
			mvarCalendarCode = Value
		End Set
	End Property
	
	Private Function Mandatory() As Boolean
		
		' ************************************************************
		' * Method : Mandatory                                       *
		' *----------------------------------------------------------*
		' * Description : Vérifie les champs obligatoires pour un    *
		' *               enregistrement Rapport                    *
		' ************************************************************
		
		Dim GResult As Boolean
		
		GResult = True
		
		If mvarCompanyCode.Value = "" Then
			UpgradeSupport.GDataGDGlobal_definst.GD.Error.Init(GGlobal.MMessage, 4, EError.EMandatoryCompanyCode, GBasic.GDeclaration.EErrorLevel.EDisplayOnly, "GUIGClient", "Mandatory")
			' Le code société est obligatoire
			GResult = False
		End If
		' Because of the GResult guard, only the first missing field raises an error, even though
		' VB's And evaluates both operands.
		If GResult And (mvarCode.Value = "") Then
			UpgradeSupport.GDataGDGlobal_definst.GD.Error.Init(GGlobal.MMessage, 4, EError.EMandatoryCode, GBasic.GDeclaration.EErrorLevel.EDisplayOnly, "GUIGClient", "Mandatory")
			' Le code rapport est obligatoire
			GResult = False
		End If
		If GResult And (mvarLabel.Value = "") Then
			UpgradeSupport.GDataGDGlobal_definst.GD.Error.Init(GGlobal.MMessage, 4, EError.EMandatoryLabel, GBasic.GDeclaration.EErrorLevel.EDisplayOnly, "GUIGClient", "Mandatory")
			' Le nom du rapport est obligatoire
			GResult = False
		End If
		
		Mandatory = GResult
		
	End Function
	
	Private Function ValidateDelete() As Boolean
		
		' ************************************************************
		' * Method : ValidateDelete                                  *
		' *----------------------------------------------------------*
		' * Description : Suppression d'un enregistrement Rapports  *
		' ************************************************************
		Dim GResult As Boolean
		
		GResult = True
		
		ValidateDelete = GResult
		
	End Function
	
	Private Function ValidateUpdate() As Boolean
		
		' ************************************************************
		' * Method : ValidateUpdate                                  *
		' *----------------------------------------------------------*
		' * Description : Modifier un enregistrement Rapports        *
		' ************************************************************
		Dim GResult As Boolean
		
		GResult = Mandatory
		
		ValidateUpdate = GResult
		
	End Function
	
	Private Function ValidateAddNew() As Boolean
		
		' ************************************************************
		' * Method : ValidateAddNew                                  *
		' *----------------------------------------------------------*
		' * Description : Créer un enregistrement Rapports          *
		' ************************************************************
		
		Dim GResult As Boolean
		
		GResult = Mandatory
		
		ValidateAddNew = GResult
		
	End Function
	
	''' <summary>
	''' Only the string fields and mvarDetail are given explicit values. mvarCheck keeps whatever
	''' GBBoolean starts with.
	''' </summary>
	Private Sub Class_Initialize()
		
		' ************************************************************
		' * Method : Class_Initialize                                *
		' *----------------------------------------------------------*
		' * Description :  Initialiser un enregistrement Rapports   *
		' ************************************************************
		mvarCompanyCode.Value = ""
		mvarLabel.Value = ""
		mvarCode.Value = ""
		mvarDetail.Value = False
		
		mvarCalendarCode.Value = ""
		
	End Sub
	
	''' <summary>
	''' Class_Initialize runs here so that Mandatory sees empty strings rather than unset values on
	''' a fresh record.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Class_Initialize()
	End Sub
	
	''' <summary>
	''' After this runs, the object-typed properties return Nothing, so any later call to Mandatory
	''' or a property's Value would fail.
	''' </summary>
	Private Sub Class_Terminate()
		
		' ************************************************************
		' * Method : Class_Terminate                                 *
		' *----------------------------------------------------------*
		' * Description : Réinitialiser les variables objets liées  *
		' *               à un enregistrement Rapports              *
		' ************************************************************
		
		mvarCompanyCode = Nothing
		mvarDetail = Nothing
		mvarCheck = Nothing
		mvarLabel = Nothing
		mvarCode = Nothing
		
		mvarCalendarCode = Nothing
		
	End Sub
	
End Class
