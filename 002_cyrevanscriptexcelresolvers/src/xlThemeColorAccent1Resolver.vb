Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlThemeColorAccent1Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action is added to the inherited _actions list; nothing else is set up here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.NOCACHERESULT)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorAccent1"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlThemeColorType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is excel.xlthemecolor followed by the lowercase member name.
            Return "excel.xlthemecolor.xlthemecoloraccent1"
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
    MyBase.New("noparam", attributes, ExcelXlThemeColorType.Id,cyrevan.script.common.IntegerType.Id)

End Sub

Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As cyrevan.script.common.Result
    ' Literal 5; each later accent adds one, so Accent3 gives 7 and Accent5 gives 9.
    actionResult = cyrevan.script.common.IntegerType.Result(5)
    
    ' The accessor holds both the result and the resolved flag; returning accessor.result hands
    ' back the same object.
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
