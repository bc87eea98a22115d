' Handles the FormControlType step when it is applied to a shape element, reading that property
' from the shape's object and wrapping it as an Excel form-control-type result. The class is
' exported through MEF as an IElementResolver. InitializeMetadata registers one nested action, and
' the type-id properties advertise the shape subject and the form-control-type result. When the
' script runs, the action's CanHandle checks the type id of the previous result, and Execute
' performs the read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FormControlTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_shape_formcontroltype(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FormControlType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.formcontroltype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "formcontroltype"
        End Get
    End Property

    Class action_shape_formcontroltype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelXlFormControlType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The check uses the type id tagged on the previous result, not the object itself, so
            ' an object carrying a different type id is refused even if it has a FormControlType
            ' member.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Execute has no isSettingValue branch, so it performs this read whether or not a set
            ' is in progress.
            Dim obj = accessor.prev.result.Obj
            Dim t = obj.FormControlType
            accessor.result = ExcelXlFormControlType.Result(t)
            ' Storing the result on the accessor and marking it resolved lets the next step in the
            ' chain pick it up as accessor.prev.result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
