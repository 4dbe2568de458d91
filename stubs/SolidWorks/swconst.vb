' Stand-in for SolidWorks' constants (SolidWorks.Interop.swconst): the enumerations the
' repository uses, with the values SolidWorks documents.
Namespace SolidWorks.Interop.swconst

    Public Enum swDocumentTypes_e
        swDocNONE = 0
        swDocPART = 1
        swDocASSEMBLY = 2
        swDocDRAWING = 3
    End Enum

    Public Enum swCommandItemType_e
        swMenuItem = 1
        swToolbarItem = 2
    End Enum

    Public Enum swCustomInfoType_e
        swCustomInfoUnknown = 0
        swCustomInfoText = 30
    End Enum

    Public Enum swCustomPropertyAddOption_e
        swCustomPropertyOnlyIfNew = 0
        swCustomPropertyDeleteAndAdd = 1
        swCustomPropertyReplaceValue = 2
    End Enum

End Namespace
