' Defines the Excel "add" action for OLE object collections, which accepts a call only when the
' preceding step produced an OLE objects collection.
Imports System
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports cyrevan.script.office.types
Imports cyrevan.script.common.types

Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop

Imports UIACore.[native]

Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    'add()
    Partial Public Class action_oleobjects_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the "oleobjects" name and both the collection and single-object type ids to
            ' the base action.
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ExcelOLEObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal currentScope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests solely on the previous accessor result's type id.
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

End Class
