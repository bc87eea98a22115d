' Makes the Excel application's EditDirectlyInCell setting readable and writable from scripts. One
' action is registered with no parameters. CanHandle accepts it only after an application object,
' and Execute branches on whether the accessor is assigning a value or reading one. A read wraps
' the current setting as a Boolean result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class EditDirectlyInCellResolver
    Inherits AbstractExcelResolver

    Class action_application_editdirectlyincell
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment, the incoming Boolean value is passed through
            ' ScriptUtils.UndoubleQuotes before it is written to the application.
            If accessor.isSettingValue Then
                Dim v_cast = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.EditDirectlyInCell = v_cast
                ' The setter returns the previous result, which is the application itself, rather
                ' than the Boolean just written, so the accessor still refers to the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj
                Dim v_ = obj.EditDirectlyInCell
                ' The getter wraps the live property value as a Boolean result.
                accessor.result = BooleanType.Result(v_)

                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction

        ' No parameters are added because the property takes no arguments, whether it is being
        ' read or assigned.
        action = New action_application_editdirectlyincell(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EditDirectlyInCell"
        End Get
    End Property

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


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.editdirectlyincell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "editdirectlyincell"
        End Get
    End Property
End Class
