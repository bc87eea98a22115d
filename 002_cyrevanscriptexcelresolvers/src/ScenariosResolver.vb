' Gives scripts access to a worksheet's Scenarios, either the whole collection or one item chosen
' by an argument. InitializeMetadata registers one action with a single Index parameter of object
' type. CanHandle selects that action when the previous result is a worksheet. Execute then
' chooses between a plain property read and an indexed call based on how many arguments were
' given. Both paths wrap what comes back as a generic object result.
Imports System.ComponentModel.Composition
Imports Microsoft.Office.Interop
Imports cyrevan.script.common
Imports cyrevan.script.office
 
<Export(GetType(IElementResolver))> _
Public Class ScenariosResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheet_scenarios = New action_worksheet_scenarios(ResolverActionAttributes.none)
        Dim action_worksheet_scenarios_param1 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_worksheet_scenarios.Add(action_worksheet_scenarios_param1)   
        _actions.Add(action_worksheet_scenarios)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Scenarios"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is declared as the generic object type, so whatever Scenarios returns
            ' carries no Excel-specific type id for later resolvers to match.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.scenarios"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "scenarios"
        End Get
    End Property


#Region "ScenariosResolver.action_worksheet_scenarios "

    Public Class action_worksheet_scenarios
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            ' With no arguments the collection itself becomes the result. With one argument, the
            ' parsed value is passed to Scenarios as the index.
            If accessor.Has0Params Then
                Dim inst = accessor.prev.result.Obj
                Dim getResult = inst.Scenarios
                accessor.result = ObjectType.Result(getResult)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim inst = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Excel accepts either a number or a scenario name as this index. The parsed value
                ' is passed through unchanged.
                Dim getResult = inst.Scenarios(param1)
                accessor.result = ObjectType.Result(getResult)
                accessor.resolved = True
            End If
            ' Calls with two or more arguments match neither branch, so accessor.resolved is
            ' unchanged and the earlier accessor.result is returned.
            Return accessor.result
        End Function
    End Class

#End Region

End Class
