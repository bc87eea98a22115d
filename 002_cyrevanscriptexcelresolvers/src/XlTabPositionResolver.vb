' Registers a script element named XlTabPosition that applies to an ExcelType subject and takes no
' arguments. InitializeMetadata adds its single action, whose CanHandle admits only a
' parameterless access. Execute then writes a Result typed as ExcelXlTabPositionType.Id into the
' accessor and marks it resolved.
Imports cyrevan.script.common
''' <summary>
''' The MEF Export attribute lets a composition container discover this class under the
''' IElementResolver contract without explicit registration.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlTabPositionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.T0)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlTabPosition"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTabPositionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltabposition"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xltabposition"
        End Get
    End Property
Public Class action_noparam
Inherits ElementResolverAction 

Public Sub New(attributes As ResolverActionAttributes)
    ' The subject and result ids passed here match SubjectTypeIds and ResultTypeIds above, in that
    ' order.
    MyBase.New("noparam", attributes, ExcelType.Id,ExcelXlTabPositionType.Id)

End Sub

Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As Result
    actionResult = new Result()
    actionResult.TypeId = ExcelXlTabPositionType.Id
    ' The result is stored on the accessor before resolved is set, and the same object is
    ' returned, so callers may read either.
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
