' Stand-in for the Microsoft.Office.Interop.Excel assembly, which no package serves: the few
' enumerations the Excel plug-in names, with Excel's values, and only the members it uses.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlWKS = 4
        xlWK1 = 5
        xlWJ2WD1 = 14
        xlWK3 = 15
        xlWorks2FarEast = 28
        xlWK1FMT = 30
        xlWK1ALL = 31
        xlWK3FM3 = 32
        xlWQ1 = 34
        xlWK4 = 38
        xlWJ3 = 40
        xlWJ3FJ3 = 41
        xlXMLSpreadsheet = 46
        xlWorkbookDefault = 51
        xlWorkbookNormal = -4143
    End Enum

    Public Enum XlFillWith
        xlFillWithAll = -4104
        xlFillWithContents = 2
    End Enum

    Public Enum XlConditionValueTypes
        xlConditionValueNone = -1
        xlConditionValueNumber = 0
        xlConditionValueLowestValue = 1
        xlConditionValueHighestValue = 2
        xlConditionValuePercent = 3
        xlConditionValueFormula = 4
        xlConditionValuePercentile = 5
    End Enum

    Public Enum XlConnectionType
        xlConnectionTypeOLEDB = 1
        xlConnectionTypeODBC = 2
        xlConnectionTypeTEXT = 3
        xlConnectionTypeWEB = 4
        xlConnectionTypeXMLMAP = 5
    End Enum

    Public Enum XlCommentDisplayMode
        xlCommentIndicatorOnly = -1
        xlNoIndicator = 0
    End Enum

End Namespace
