' Lets scripts read or assign the DisplayCommentIndicator setting of an Excel application object.
' CanHandle accepts only accessors whose previous result carries the application type id. Execute
' either writes the assigned value or reads the current one. Reads are wrapped in the
' XlCommentDisplayMode type, so the result keeps that type id rather than a primitive one.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class DisplayCommentIndicatorResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_application_displaycommentindicator As New action_application_displaycommentindicator(0)
        _actions.Add(action_application_displaycommentindicator)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayCommentIndicator"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCommentDisplayModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displaycommentindicator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displaycommentindicator"
        End Get
    End Property

    Public Class action_application_displaycommentindicator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared result type id, ExcelXlCommentDisplayModeType.Id, matches both
            ' ResultTypeIds and the wrapper used for reads.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlCommentDisplayModeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The application subject type id is the only condition checked here.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' An assignment leaves the application object as the result so chaining continues on
            ' it. A read leaves the wrapped comment-display value.
            If accessor.isSettingValue Then
                ' The value is taken from AnyVal, as in the other enum-typed resolver, passed
                ' through UndoubleQuotes, and converted by the late-bound assignment.
                Dim valueSet As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.DisplayCommentIndicator = valueSet
                ' Returning the previous result keeps the application type id available to the
                ' next element.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim accessResult = obj.DisplayCommentIndicator
                ' ExcelXlCommentDisplayModeType.Result tags the raw value with this resolver's
                ' declared result type id.
                accessor.result = ExcelXlCommentDisplayModeType.Result(accessResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
