' Supplies the constant xlDelimited, reached from a value typed ExcelXlTextParsingTypeType.Id, as
' the integer 1. Its one action accepts only a parameterless access and fills the accessor with an
' IntegerType result, flagging it resolved. The action is built with NOCACHERESULT rather than the
' T0 used by the parent type resolvers.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlDelimitedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.NOCACHERESULT)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDelimited"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTextParsingTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltextparsingtype.xldelimited"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' The same key is returned by the other integer-valued resolvers, such as xlFixedWidth.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
Public Class action_noparam
Inherits ElementResolverAction 

Public Sub New(attributes As ResolverActionAttributes)
    ' The subject is the parsing-type id and the result is IntegerType.Id, mirroring
    ' SubjectTypeIds and ResultTypeIds.
    MyBase.New("noparam", attributes, ExcelXlTextParsingTypeType.Id,cyrevan.script.common.IntegerType.Id)

End Sub

Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As cyrevan.script.common.Result
    ' IntegerType.Result wraps the literal 1; xlFixedWidth uses 2 under the same subject, so the
    ' two constants stay distinct.
    actionResult = cyrevan.script.common.IntegerType.Result(1)
    
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
