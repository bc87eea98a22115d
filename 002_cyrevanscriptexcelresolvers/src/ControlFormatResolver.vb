' Returns the ControlFormat object of an Excel shape, typed so that later script elements can
' treat it as a control format. The resolver is exported through MEF as an IElementResolver and
' registers one nested action. That action accepts only a previous chain result typed as an Excel
' shape. It reads ControlFormat through late binding and wraps the result. A script assignment
' takes the same read path, because Execute ignores isSettingValue.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ControlFormatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action's constructor repeats the shape and control-format ids returned by
        ' SubjectTypeIds and ResultTypeIds; keep them aligned.
        Dim action As New action_shape_controlformat(0)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ControlFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelControlFormatType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.controlformat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "controlformat"
        End Get
    End Property

    Class action_shape_controlformat
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelControlFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only results carrying ExcelShapeType.Id pass; any other subject returns False.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim subj As Object = accessor.prev.result.Obj
            ' Late-bound call on the raw shape object; a member mismatch surfaces only at run
            ' time.
            Dim result = subj.ControlFormat()
            ' Typing the value as ExcelControlFormatType.Id lets resolvers for control-format
            ' subjects handle the next element in the chain.
            accessor.result = ExcelControlFormatType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
