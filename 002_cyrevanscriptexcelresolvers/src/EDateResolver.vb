' Exposes Excel's EDate worksheet function to scripts through an MEF-exported resolver.
' InitializeMetadata registers one action that takes two untyped parameters. CanHandle accepts the
' action only after a worksheet-function value. Execute then parses both accessor parameters,
' calls EDate on the previous result's object and returns the value wrapped as a double. The
' remaining properties give the resolver's name, id, image key, and subject and result type ids.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class EDateResolver
    Inherits AbstractExcelResolver

    Class action_worksheetfunction_edate
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The start date and the month count go from parsing straight to EDate; nothing here
            ' checks their types, because both are declared as plain objects.
            Dim StartDate = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Months = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim v_ = obj.EDate(StartDate, Months)
            ' The result is wrapped as a double, so callers receive Excel's numeric date serial
            ' rather than a date value.
            accessor.result = DoubleType.Result(v_)

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction
        Dim prm As ElementResolverParameter

        action = New action_worksheetfunction_edate(Nothing)
        ' Both parameters are declared as plain objects, in the same order that Execute reads
        ' param1 and param2.
        prm = New ElementResolverParameter("Arg1", cyrevan.script.common.ObjectType.Id, False)
        action.Add(prm)
        prm = New ElementResolverParameter("Arg2", cyrevan.script.common.ObjectType.Id, False)
        action.Add(prm)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EDate"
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
            Return "excel.edate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "edate"
        End Get
    End Property
End Class
