' Exposes Excel's DVar worksheet function to the script engine as a resolver discovered through an
' MEF export. InitializeMetadata registers one action with three parameters. When an accessor
' follows a worksheet-function value, CanHandle accepts it, and Execute parses the three accessor
' parameters, calls DVar on the previous result's object and wraps the return value as a double.
' The Name, Id, TypeId and type-id properties describe the resolver to the rest of the engine.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DVarResolver
    Inherits AbstractExcelResolver

    Class action_worksheetfunction_dvar
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The accessor is accepted only when the value before it is a worksheet-function
            ' object; any other subject type is left for other resolvers.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The three parameters are read by position, in the order InitializeMetadata declares
            ' them: the range first, then the field, then the criteria.
            Dim Database = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Field = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Criteria = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim v_ = obj.DVar(Database, Field, Criteria)
            accessor.result = DoubleType.Result(v_)

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction
        Dim prm As ElementResolverParameter

        action = New action_worksheetfunction_dvar(Nothing)
        ' Arg1 is typed as a range, while the other two accept any object, matching DVar's
        ' database, field and criteria arguments.
        prm = New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        action.Add(prm)
        prm = New ElementResolverParameter("Arg2", cyrevan.script.common.ObjectType.Id, False)
        action.Add(prm)
        prm = New ElementResolverParameter("Arg3", cyrevan.script.common.ObjectType.Id, False)
        action.Add(prm)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DVar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.dvar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "dvar"
        End Get
    End Property
End Class
