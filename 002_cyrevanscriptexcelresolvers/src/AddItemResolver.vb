' Exposes Excel's AddItem call on control-format objects to the script engine; MEF exports the
' class as an IElementResolver, and it describes itself through its name, type ids and image key.
' InitializeMetadata registers a single action. That action accepts an element only when the
' previous element resolved to a control format. It then forwards one or two parsed script
' arguments to the object's AddItem through late binding and hands the same control format on as
' the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class AddItemResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The parameters are declared in the order Execute reads them: Text becomes param1 and
        ' Index becomes param2.
        Dim a As New action_controlformat_additem(ResolverActionAttributes.None)
        a.Add(New ElementResolverParameter("Text", StringType.Id, False))
        a.Add(New ElementResolverParameter("Index", ObjectType.Id, False))

        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddItem"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelControlFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.additem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "additem"
        End Get
    End Property

    Public Class action_controlformat_additem
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Acceptance rests only on the type id of the preceding result; the number of
            ' arguments is not checked here.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' obj is typed Object, so AddItem is bound at run time and whatever the parser
                ' returned is passed through unconverted.
                obj.AddItem(param1)
                ' The previous result is reused, so a following element still operates on the same
                ' control format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.AddItem(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' If neither arity branch matches, resolved is left untouched and whatever
            ' accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class
End Class
