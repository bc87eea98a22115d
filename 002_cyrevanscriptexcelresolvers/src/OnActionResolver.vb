' Reads or sets the OnAction string of an Excel shape. The resolver has one subject, shapes, and
' its result is a string. Its single action branches on accessor.isSettingValue. A set strips
' quotes from the script string, assigns it late-bound, and passes the shape result through so the
' chain keeps working on the shape. A read converts the value with CStr and returns it as a string
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class OnActionResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OnAction"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            id += ExcelShapeType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.onaction"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "onaction"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'shape-(onaction)
        Dim action_shape_onaction As New action_shape_onaction(ResolverActionAttributes.None)

        _actions.Add(action_shape_onaction)

    End Sub

#Region "RESOLVER ACTIONS"

    'shape-(onaction)
    Public Class action_shape_onaction
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a shape is accepted.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script string goes through UndoubleQuotes before it reaches the shape, so
                ' what is stored is the text after that call rather than the raw literal.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                Dim prevObj As Object = accessor.prev.result.Obj

                prevObj.OnAction = value

                ' Returning the previous result keeps the shape as the current subject after an
                ' assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj As Object = accessor.prev.result.Obj

                Dim ret As Object = prevObj.OnAction

                ' CStr converts the late-bound value to String before it is wrapped as a string
                ' result.
                accessor.result = StringType.Result(CStr(ret))
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

#End Region

End Class
