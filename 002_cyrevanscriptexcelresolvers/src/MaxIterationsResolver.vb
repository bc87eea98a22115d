' Reads and assigns the application's MaxIterations value, typed as an Integer for scripts. The
' exported resolver registers a single action. That action's CanHandle accepts only an
' ExcelApplicationType subject from the previous chain element. Execute branches on
' accessor.isSettingValue. The write path assigns the script's integer and keeps the application
' as the result. The read path wraps the current count as an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaxIterationsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act1 = New action_application_maxiterations(ResolverActionAttributes.None)
        Me._actions.Add(act1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MaxIterations"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maxiterations"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaxIterationsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maxiterations"
        End Get
    End Property

    Public Class action_application_maxiterations
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check uses the type id string only; the shape of the accessor is not inspected.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script integer is passed through CStr, so 100 becomes the text "100", and
                ' then through ScriptUtils.UndoubleQuotes before the late-bound assignment
                ' receives it.
                Dim z = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim x = accessor.prev.result.Obj
                x.MaxIterations = z
                ' The result stays the application object rather than the assigned number.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x = accessor.prev.result.Obj
                Dim y = x.MaxIterations
                ' IntegerType.Result wraps the value returned by the late-bound property read.
                accessor.result = IntegerType.Result(y)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
