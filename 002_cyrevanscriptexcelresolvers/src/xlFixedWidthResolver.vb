' Returns the integer 2 for the xlFixedWidth member of a text-parsing-type value. The resolver
' declares ExcelXlTextParsingTypeType.Id as its subject and IntegerType.Id as its result.
' InitializeMetadata registers a single NOCACHERESULT action that handles only calls with no
' parameters. Execute builds the IntegerType result, stores it on the accessor, sets resolved and
' returns it.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlFixedWidthResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.NOCACHERESULT)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFixedWidth"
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
            ' The id nests under excel.xltextparsingtype, which is the Id of
            ' XlTextParsingTypeResolver.
            Return "excel.xltextparsingtype.xlfixedwidth"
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
    MyBase.New("noparam", attributes, ExcelXlTextParsingTypeType.Id,cyrevan.script.common.IntegerType.Id)

End Sub

''' <summary>
''' Any argument at all makes Has0Params false, and the action declines.
''' </summary>
Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As cyrevan.script.common.Result
    ' Fixed literal 2; the value is the same on every call and does not depend on scope or
    ' context.
    actionResult = cyrevan.script.common.IntegerType.Result(2)
    
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
