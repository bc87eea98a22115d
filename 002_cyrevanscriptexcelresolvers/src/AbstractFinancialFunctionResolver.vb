Imports cyrevan.script.common
Imports cyrevan.script.uia.office

' Financial Functions

Public MustInherit Class AbstractFinancialFunctionResolver
    Inherits AbstractExcelWorksheetFunctionResolver
End Class
