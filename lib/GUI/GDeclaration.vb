Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>Enums of the GUI library. Message texts are in the catalogue: ETypeMessageBox in
    ''' group 202 and EGGUIDglobalMessages in group 200, numbered by value.</summary>
    Public NotInheritable Class GDeclaration
        ''' <summary>Kinds of question box. 0, the default, is the Yes/No delete confirmation.</summary>
        Public Enum ETypeMessageBox
            EDelete = 0
            ETMBDelete = 0
            EAllSelected = 0
            EWar = 0
            EYesNoMsg = 0
            ETMBYesNo = 0
            EQuestionYesNo = 0
            ETQuit = 1
            ' Close without saving the changes.
            MMB_YesNo = 2
            Question = 2
        End Enum

        ''' <summary>Shared captions; names for one caption share its value.</summary>
        Public Enum EGGUIDglobalMessages
            Modify = 1
            EEdit = 1
            EcmdModify = 1
            EMeditButton = 1
            E_New = 2
            ELMNew = 2
            EDGMNew = 2
            E_delete = 3
            ELMDelete = 3
            EDGMDelete = 3
            EClose = 4
            ELMClose = 4
            EDGMClose = 4
            ELMOpen = 5
            EDGMOpen = 5
            ESave = 6
            ERepmCopy = 7
            ELMDisplay = 8
            EGmDeb = 9
            EGmEnd = 10
            EDMLabel = 11
            EDMListStatus = 12
            MGGUIDok = 13
            MGGUIDCancel = 14
            MGGUIDMSGUpdateOK = 15
            EDGMName = 16
            EDGMCodeCaps = 17
        End Enum

        Public Enum EDest
            EDViewer = 0
        End Enum
    End Class
End Namespace
