Imports cyrevan.script.common
Imports cyrevan.script.uia.office

' Math Functions

Public MustInherit Class AbstractMathFunctionResolver
    Inherits AbstractExcelWorksheetFunctionResolver
End Class
