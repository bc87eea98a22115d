' Exposes the ValidWorkbookParameter property of an Excel name result to scripts as a read-only
' boolean. MEF exports the class as an IElementResolver, and InitializeMetadata adds one nested
' action to _actions. CanHandle accepts an element when the previous result is an Excel name.
' Execute then reads the property from the wrapped object and returns it as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ValidWorkbookParameterResolver
    Inherits AbstractExcelResolver

    Public Class action_name_validworkbookparameter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name and boolean type ids here match SubjectTypeIds and ResultTypeIds below.
            MyBase.New("name", attributes _
                       , ExcelNameType.Id _
                       , BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelNameType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does not look at accessor.isSettingValue, so every call, including a script
            ' assignment, only reads the property through this action.
            Dim target = accessor.prev.result.Obj
            Dim v = target.ValidWorkbookParameter

            ' The raw value is wrapped by BooleanType.Result, and the accessor is marked resolved
            ' before returning.
            accessor.result = BooleanType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ValidWorkbookParameter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelNameType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base Id, and TypeId returns this value, so shared and instance ids stay
    ''' equal.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.validworkbookparameter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "validworkbookparameter"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_name_validworkbookparameter(0)
        _actions.Add(a1)
    End Sub

End Class
