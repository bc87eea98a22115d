' Reads or assigns the ExtendList property of an application object from script. The class is
' registered through MEF as an IElementResolver with one action. That action accepts a step when
' the previous result has the application type id. Its Execute branches on whether the script is
' assigning a value or reading one.
Imports cyrevan.script.common

'# ExtendList
'- Excel TypeDefs: Application
' | Object             | signature    | impl  | description                      |
' | Application        |              | done  | Formats and formulas of a list   |
'                          are extended to new data added to it                 |
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ExtendListResolver
    Inherits AbstractExcelResolver

    Public Class action_application_extendlist
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the step evaluates to the previous result, the application object
            ' itself, rather than to a Boolean, so the result type differs between the two
            ' branches.
            If (accessor.isSettingValue) Then
                ' The BooleanVal of the assigned value is passed through UndoubleQuotes and held
                ' as a String, and that string is handed as is to the late-bound ExtendList set.
                Dim value As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim parent As Object = accessor.prev.result.Obj
                parent.ExtendList = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                ' Reading returns whatever the property gives, wrapped as a Boolean result with no
                ' conversion done here.
                Dim value As Object = parent.ExtendList
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are registered, because the action is used only by reading or assigning
        ' the property.
        _actions.Add(New action_application_extendlist(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ExtendList"
        End Get
    End Property

    ' Define subject type ids for this resolver
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ' Define resolver Id
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.extendlist"
        End Get
    End Property

    ' Define resolver Id
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "extendlist"
        End Get
    End Property

End Class
