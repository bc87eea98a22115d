' Lets scripts read and assign the application's MaxChange value as a Double. The exported
' resolver registers one action, which accepts only when the previous chain element holds an
' ExcelApplicationType object. Execute branches on accessor.isSettingValue. A write pushes the
' script value onto the application object and leaves the application itself as the element's
' result. A read wraps the current value in a DoubleType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaxChangeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act1 = New action_application_maxchange(ResolverActionAttributes.None)
        Me._actions.Add(act1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MaxChange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maxchange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaxChangeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maxchange"
        End Get
    End Property

    Public Class action_application_maxchange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue decides the direction, and only the write branch reads
            ' accessor.value.
            If accessor.isSettingValue Then
                ' The late-bound assignment receives the Double itself, not formatted text.
                Dim z = accessor.value.DoubleVal
                Dim x = accessor.prev.result.Obj
                x.MaxChange = z
                ' After a write, the element's result is the subject rather than the new value.
                ' For example, after assigning 0.001 the result's TypeId is still
                ' ExcelApplicationType.Id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x = accessor.prev.result.Obj
                ' The read goes to the live application object each time; nothing is cached in
                ' this class.
                Dim y = x.MaxChange
                ' DoubleType.Result wraps the late-bound return value for the engine.
                accessor.result = DoubleType.Result(y)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
