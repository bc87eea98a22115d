' Gives scripts read and write access to the Interactive flag of the Excel application object as a
' Boolean. InitializeMetadata adds one action to _actions. That action's CanHandle accepts a step
' only if the previous result has the application type id. Execute then either assigns or reads
' the property through late binding on the wrapped object. The remaining members report the
' resolver's name, its type ids and the shared excel.interactive id.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' Converter = Interactive
''' Result = Boolean
''' Type ID = excel.interactive
<Export(GetType(IElementResolver))> _
Public Class InteractiveResolver
    Inherits AbstractExcelResolver

#Region "Constants"
    ''' <summary>
    ''' The value 0 is passed to the action constructor as its attributes.
    ''' </summary>
    Const ATTRS_ACTION_APPLICATION_INTERACTIVE As ResolverActionAttributes = 0
#End Region

#Region "Overrides"
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 As New action_application_interactive(ATTRS_ACTION_APPLICATION_INTERACTIVE)
        Me._actions.Add(Action1)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Interactive"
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

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.interactive"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, keeping the instance id and the static id identical.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "interactive"
        End Get
    End Property

#End Region

    Public Class action_application_interactive
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' No check is made on scope or context; the type id of the prior result is the sole
            ' test.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr renders the Boolean as text, so False becomes "False". The text passes
                ' through ScriptUtils.UndoubleQuotes before assignment, so the property is set
                ' from a string.
                Dim v = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim instance = accessor.prev.result.Obj
                instance.Interactive = v
                ' After a set, the step keeps the application value as its result, not the
                ' assigned flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim instance = accessor.prev.result.Obj
                Dim resultObj = instance.Interactive
                ' On a read the raw property value is wrapped by BooleanType.Result.
                accessor.result = BooleanType.Result(resultObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
