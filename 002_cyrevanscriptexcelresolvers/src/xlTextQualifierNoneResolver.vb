' Resolves xlTextQualifierNone under the text-qualifier type to the integer -4142. The class
' reports IntegerType.Id as its result and ExcelXlTextQualifierType.Id as its subject, and its
' nested action passes those same ids to the base constructor. Execute ignores scope and context
' and always yields the same IntegerType result.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlTextQualifierNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.NOCACHERESULT)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTextQualifierNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTextQualifierType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltextqualifier.xltextqualifiernone"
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
    MyBase.New("noparam", attributes, ExcelXlTextQualifierType.Id,cyrevan.script.common.IntegerType.Id)

End Sub

''' <summary>
''' Returns True only when the accessor has zero parameters; every other case falls through to
''' False.
''' </summary>
Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As cyrevan.script.common.Result
    ' A negative literal, -4142, unlike the small positive values of its siblings;
    ' IntegerType.Result receives it unchanged.
    actionResult = cyrevan.script.common.IntegerType.Result(-4142)
    
    ' The result is placed on the accessor and then flagged resolved; the return value is that
    ' same accessor field.
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
