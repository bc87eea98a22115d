' Exposes the application's PreviousSelections member as a script step, either read whole or
' indexed by a single argument. InitializeMetadata registers one action with a single Index
' parameter. Execute chooses the plain or the indexed form by the number of arguments the accessor
' carries, and wraps whatever comes back as a generic object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "PreviousSelections"


''' <summary>
''' PreviousSelections
''' </summary>
<Export(GetType(IElementResolver))> Public Class PreviousSelectionsResolver : Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PreviousSelections"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only the application type is accepted; joining a one-element array yields that id
            ' with no comma.
            Return String.Join(",", {ExcelApplicationType.Id})
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.previousselections"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "previousselections"
        End Get
    End Property

    'Initialize metadata for resolver
    Protected Overrides Sub InitializeMetadata()
        'Add previousselections function
        Dim action_application_previousselections As New action_application_previousselections(ResolverActionAttributes.none)

        ' Declares Index with the generic Object type; the actual script value is converted only
        ' at execution time by ScriptUtils.ParseAccessorParam.
        Dim p0 As New ElementResolverParameter("Index", ObjectType.Id, False) : action_application_previousselections.Add(p0)
        _actions.Add(action_application_previousselections)
    End Sub


    ''' <summary>
    ''' PreviousSelections action for application object <param name="Index">The Index</param>
    ''' </summary>
    Public Class action_application_previousselections : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a preceding application result is handled; other types fall to other resolvers'
            ' actions.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        'Execute PreviousSelections
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With zero arguments the member is read without an index, and with one argument the
            ' parsed value is passed as the index. With any other count neither branch runs,
            ' resolved is not set here, and accessor.result is returned as it already was.
            If accessor.Has0Params Then
                Dim app = accessor.prev.result.Obj
                Dim result = app.PreviousSelections
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim app = accessor.prev.result.Obj
                ' The accessor numbers its arguments from one, so param1 feeds the local p0.
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = app.PreviousSelections(p0)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function


    End Class 'End of application.previousselections

End Class
#End Region
