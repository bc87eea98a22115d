' Lets action_names_add accept an element only when the previous accessor step's result has the
' ExcelNamesType id.
Imports cyrevan.script.common
Imports cyrevan.script.common.extension
Imports cyrevan.os.win32.controls
Imports UIAOffice.excel

Partial Public Class AddResolver
    Inherits AbstractExcelResolver


    Partial Public Class action_names_add
        Inherits ElementResolverAction


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id is compared. accessor.prev and its result must be non-null, or this
            ' line throws.
            If accessor.prev.result.TypeId = ExcelNamesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

End Class
