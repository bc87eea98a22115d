' Resolves xlTextVisualRTL, a constant of the visual-layout type, to the integer 2. Its metadata
' declares one NOCACHERESULT action with the layout type as subject and IntegerType as result.
' When the accessor has no parameters, Execute puts IntegerType.Result(2) on it, marks it resolved
' and returns that result.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlTextVisualRTLResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.NOCACHERESULT)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTextVisualRTL"
        End Get
    End Property
    ''' <summary>
    ''' Both this property and the action's result id are IntegerType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTextVisualLayoutTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Shares the excel.xltextvisuallayouttype prefix with
            ' XlTextVisualLayoutTypeResolver.Id.
            Return "excel.xltextvisuallayouttype.xltextvisualrtl"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
Public Class action_noparam
Inherits ElementResolverAction 

Public Sub New(attributes As ResolverActionAttributes)
    MyBase.New("noparam", attributes, ExcelXlTextVisualLayoutTypeType.Id,cyrevan.script.common.IntegerType.Id)

End Sub

''' <summary>
''' Has0Params is the sole test; a call with any argument returns False.
''' </summary>
Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As cyrevan.script.common.Result
    ' Literal 2, the counterpart of the 1 in xlTextVisualLTR.
    actionResult = cyrevan.script.common.IntegerType.Result(2)
    
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
