' Declares the action that lets the run resolver accept a "range" step, but only when the
' preceding step in the element accessor chain produced an Excel range.
Imports cyrevan.script.common
Imports cyrevan.script.excel.objects
Imports UIAOffice.com.sun.star.table

Partial Public Class RunResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_range_run
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the previous step's result type decides the answer, and the resolver, scope and
            ' context arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

End Class
