' Reads the AlertStyle of an Excel validation object reached through a script chain and returns it
' as an IntegerType result. One action is registered. It accepts only a validation result from the
' previous step and has no set branch, so it only reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AlertStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _reso As IElementResolverAction

        _reso = New action_validation_alertstyle(Nothing)
        _actions.Add(_reso)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AlertStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelValidationType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is declared as an integer type; the property value is passed through as it is.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.alertstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "alertstyle"
        End Get
    End Property

    Public Class action_validation_alertstyle
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("validation", attributes, ExcelValidationType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for a previous result tagged with the validation type id; any other
        ''' subject fails this check.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelValidationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The raw property value is wrapped as IntegerType with no conversion or range check
            ' in this code, and resolved is set so the step counts as done.
            Dim subject = accessor.prev.result.Obj
            Dim result = subject.AlertStyle
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
