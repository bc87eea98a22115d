' Resolves the XlTextVisualLayoutType member on an ExcelType subject into a Result whose TypeId is
' ExcelXlTextVisualLayoutTypeType.Id. The nested action_noparam carries the matching subject and
' result ids and handles the access only when it has no parameters. xlTextVisualLTR and
' xlTextVisualRTL take that same type id as their subject, so the resolvers chain: this one
' produces the type id those two consume.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlTextVisualLayoutTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.T0)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlTextVisualLayoutType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTextVisualLayoutTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltextvisuallayouttype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xltextvisuallayouttype"
        End Get
    End Property
''' <summary>
''' Nested inside the resolver, so this action_noparam does not clash with the same-named classes in
''' sibling resolvers.
''' </summary>
Public Class action_noparam
Inherits ElementResolverAction 

Public Sub New(attributes As ResolverActionAttributes)
    MyBase.New("noparam", attributes, ExcelType.Id,ExcelXlTextVisualLayoutTypeType.Id)

End Sub

''' <summary>
''' True for zero parameters, False otherwise; there is no other check on scope or context.
''' </summary>
Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As Result
    actionResult = new Result()
    actionResult.TypeId = ExcelXlTextVisualLayoutTypeType.Id
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
