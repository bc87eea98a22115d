' Resolves xlThemeColorAccent2 on a theme-color value to the integer 6 whenever it is accessed
' with no arguments. The class declares ExcelXlThemeColorType.Id as its subject and IntegerType.Id
' as its result. The nested action repeats both ids to its base and does the resolving in Execute,
' which writes into the accessor and sets its resolved flag.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlThemeColorAccent2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.NOCACHERESULT)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThemeColorAccent2"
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
            Return "excel.xlthemecolor.xlthemecoloraccent2"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This is the same constant image key used by the other accent resolvers.
            Return "constant"
        End Get
    End Property
Public Class action_noparam
Inherits ElementResolverAction 

''' <summary>
''' The attributes come from InitializeMetadata, which passes NOCACHERESULT.
''' </summary>
Public Sub New(attributes As ResolverActionAttributes)
    MyBase.New("noparam", attributes, ExcelXlThemeColorType.Id,cyrevan.script.common.IntegerType.Id)

End Sub

''' <summary>
''' Accessors with one or more parameters get False; zero parameters gets True.
''' </summary>
Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As cyrevan.script.common.Result
    ' Literal 6, one more than Accent1's 5.
    actionResult = cyrevan.script.common.IntegerType.Result(6)
    
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
