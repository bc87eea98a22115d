' Lets scripts read or assign the BackgroundChecking flag on error-checking options. A single
' action is registered and it accepts only when the previous step's result has the
' error-checking-options type id. Assignment writes the script's value to the COM object and keeps
' the options object as the result. A read wraps the current value as a boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.interop.excel

<Export(GetType(IElementResolver))> _
Public Class BackgroundCheckingResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a As action_errorcheckingoptions_backgroundchecking = New action_errorcheckingoptions_backgroundchecking(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BackgroundChecking"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelErrorCheckingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.backgroundchecking"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "backgroundchecking"
        End Get
    End Property

    Public Class action_errorcheckingoptions_backgroundchecking
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id is error-checking options and the result id is boolean, matching the
            ' resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any other type id on the previous result makes this action decline the step.
            If (accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' BooleanVal goes through UndoubleQuotes into a String, and the late-bound
                ' property set converts it to the COM property's type at run time.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.BackgroundChecking = v
                ' Keeping the previous result means the options object, not the written flag, is
                ' what the chain carries forward.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o0 As Object = accessor.prev.result.Obj
                Dim ar0 As Object = o0.BackgroundChecking
                ' On a read, the raw value is wrapped as a boolean result without any further
                ' conversion in this method.
                accessor.result = BooleanType.Result(ar0)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
