Imports cyrevan.script.common

''' <summary>
''' Base of the WorksheetFunction resolvers (math, financial, …).
''' </summary>
Public MustInherit Class AbstractExcelWorksheetFunctionResolver
    Inherits AbstractExcelResolver
End Class
