' Provides the AddDataField script element for an Excel PivotTable value. It adds a data field
' through a late-bound AddDataField call and returns the new field wrapped as an Excel PivotField
' result. Three positional parameters are declared, Field, Caption and Function, and Execute picks
' the one-, two- or three-argument call from how many the accessor supplies, always in that order.
' CanHandle limits the action to a previous result typed as a PivotTable.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class AddDataFieldResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_pivottable_adddatafield As New action_pivottable_adddatafield(Nothing)

        ' Declaration order fixes the positions: Field is param1, Caption is param2 and Function
        ' is param3, so a Function cannot be passed without a Caption.
        Dim parm1 As New ElementResolverParameter("Field", ObjectType.Id, False)
        action_pivottable_adddatafield.Add(parm1)

        Dim parm2 As New ElementResolverParameter("Caption", ObjectType.Id, False)
        action_pivottable_adddatafield.Add(parm2)

        Dim parm3 As New ElementResolverParameter("Function", ObjectType.Id, False)
        action_pivottable_adddatafield.Add(parm3)

        _actions.Add(action_pivottable_adddatafield)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddDataField"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.adddatafield"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "adddatafield"
        End Get
    End Property

    Public Class action_pivottable_adddatafield
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The checks run from one argument upward, and each branch forwards exactly the
            ' arguments it parsed; for example, a two-argument call becomes AddDataField(Field,
            ' Caption).
            If accessor.Has1Params Then

                Dim sp As Object = accessor.prev.result.Obj
                Dim Field As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim PivotField As Object = sp.AddDataField(Field)

                accessor.result = ExcelPivotFieldType.Result(PivotField)
                accessor.resolved = True


            ElseIf accessor.Has2Params Then

                Dim sp As Object = accessor.prev.result.Obj
                Dim Field As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Caption As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim PivotField As Object = sp.AddDataField(Field, Caption)

                accessor.result = ExcelPivotFieldType.Result(PivotField)
                accessor.resolved = True

            ElseIf accessor.Has3Params Then

                Dim sp As Object = accessor.prev.result.Obj
                Dim Field As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Caption As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Function is a Visual Basic keyword, so the local variable name is bracketed.
                Dim [Function] As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim PivotField As Object = sp.AddDataField(Field, Caption, [Function])

                ' Each branch wraps the returned field the same way, so later elements can match
                ' on the PivotField type whichever overload ran.
                accessor.result = ExcelPivotFieldType.Result(PivotField)
                accessor.resolved = True

            End If


            ' With no arguments or more than three, no branch runs, and the accessor's existing
            ' result is returned without resolved being set here.
            Return accessor.result

        End Function

    End Class

End Class
