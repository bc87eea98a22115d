' Lets scripts read and assign CellDragAndDrop on a value typed ExcelApplicationType, reporting it
' as a BooleanType result. The exported resolver registers one action, and the engine checks that
' action's CanHandle against the previous step. It then calls Execute, which branches on
' isSettingValue and reaches the member by late binding. An assignment returns the application
' result so further steps apply to the same subject.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.img
Imports cyrevan.script.engine
Imports cyrevan.script.excel.helpers

<Export(GetType(IElementResolver))>
Public Class CellDragAndDropResolver
Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers the single action, whose constructor ties ExcelApplicationType as subject to
    ''' BooleanType as result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_celldraganddrop As New action_application_celldraganddrop(ResolverActionAttributes.None)
        _actions.Add(action_application_celldraganddrop)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CellDragAndDrop"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.celldraganddrop"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CellDragAndDropResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "celldraganddrop"
        End Get
    End Property

    Public Class action_application_celldraganddrop
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching is by the previous result's TypeId alone; the accessor's value is not
            ' examined here.
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The value's BooleanVal is passed through UndoubleQuotes and held as a String
                ' before the late-bound assignment.
                Dim newVal As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim subject As Object = accessor.prev.result.Obj
                subject.CellDragAndDrop = newVal

                ' The application result, not the assigned value, becomes this step's result.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' On a read, whatever the member returns is wrapped by BooleanType.Result.
                Dim retVal As Object = subject.CellDragAndDrop
                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
