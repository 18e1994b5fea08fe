' Stand-in for the MSFlexGridLib enums of the Microsoft FlexGrid ActiveX control (MSFLXGRD.OCX).
' The real control cannot run under Mono; these are plain enums with the real numeric values,
' holding only the members the forms name.
Namespace MSFlexGridLib

    Public Enum AlignmentSettings
        flexAlignLeftCenter = 1
        flexAlignCenterTop = 3
        flexAlignCenterCenter = 4
        flexAlignRightCenter = 7
    End Enum

    Public Enum FillStyleSettings
        flexFillSingle = 0
        flexFillRepeat = 1
    End Enum

    Public Enum HighLightSettings
        flexHighlightNever = 0
    End Enum

    Public Enum MergeCellsSettings
        flexMergeRestrictColumns = 3
    End Enum

End Namespace
