' Provides the XlTextQualifier element for ExcelType subjects through one no-argument action that
' produces a Result tagged with ExcelXlTextQualifierType.Id. The xlTextQualifierDoubleQuote, None
' and SingleQuote resolvers all declare that id as their subject type, so they resolve against the
' values this element yields.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlTextQualifierResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers exactly one action with T0 attributes, unlike the integer constant resolvers,
    ''' which pass NOCACHERESULT.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.T0)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlTextQualifier"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTextQualifierType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' The constant resolvers under this type extend this id with their own name, e.g.
    ''' excel.xltextqualifier.xltextqualifiernone.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltextqualifier"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xltextqualifier"
        End Get
    End Property
Public Class action_noparam
Inherits ElementResolverAction 

Public Sub New(attributes As ResolverActionAttributes)
    MyBase.New("noparam", attributes, ExcelType.Id,ExcelXlTextQualifierType.Id)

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
    actionResult.TypeId = ExcelXlTextQualifierType.Id
    accessor.result = actionResult
    ' Setting resolved to True after assigning result marks the access as finished for whoever
    ' inspects the accessor.
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
