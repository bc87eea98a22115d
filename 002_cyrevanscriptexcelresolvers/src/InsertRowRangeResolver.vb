' Exposes a list object's insert row as a script element. The single action takes no parameters.
' When the preceding result is an Excel list object, Execute reads the native object's
' InsertRowRange and wraps it as a range result. Because the result is typed as a range, the next
' element in the chain can be resolved by range actions such as those in the Insert and
' InsertIndent resolvers, whose CanHandle tests for that type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class InsertRowRangeResolver : Inherits AbstractExcelCollectionResolver
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are registered, and Execute reads only the subject.
        Dim action = New action_listobject_insertrowrange(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "InsertRowRange"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.insertrowrange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "insertrowrange"
        End Get
    End Property

    Public Class action_listobject_insertrowrange : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelRangeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim nativeSubject = accessor.prev.result.Obj
            Dim nativeResult = nativeSubject.InsertRowRange
            accessor.result = ExcelRangeType.Result(nativeResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
