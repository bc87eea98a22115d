' Gives the constant xlTextQualifierSingleQuote the integer value 2 when it is accessed without
' arguments on a value typed ExcelXlTextQualifierType.Id. InitializeMetadata adds one action.
' CanHandle filters on parameter count, and Execute writes the IntegerType result into the
' accessor and returns it. Ids, image key and attributes follow the same layout as the
' double-quote and none resolvers.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlTextQualifierSingleQuoteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.NOCACHERESULT)
        _actions.Add(a1)

    End Sub

    ''' <summary>
    ''' Name keeps the mixed case, while Id below is the all-lowercase dotted form.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTextQualifierSingleQuote"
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
            Return "excel.xltextqualifier.xltextqualifiersinglequote"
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
    ' The argument order is subject id then result id, the reverse of the property order in the
    ' outer class.
    MyBase.New("noparam", attributes, ExcelXlTextQualifierType.Id,cyrevan.script.common.IntegerType.Id)

End Sub

Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As cyrevan.script.common.Result
    ' Literal 2, distinct from the 1 for DoubleQuote and the -4142 for None under the same
    ' subject.
    actionResult = cyrevan.script.common.IntegerType.Result(2)
    
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
