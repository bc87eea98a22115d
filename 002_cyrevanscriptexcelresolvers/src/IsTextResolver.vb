' Lets scripts call IsText on an Excel worksheet-function object and get a boolean back. The
' resolver is exported through MEF as an IElementResolver. InitializeMetadata registers one nested
' action with a single object-typed Arg1 parameter. When the previous element in an accessor chain
' produced a worksheet-function value, CanHandle accepts it. Execute then passes the parsed first
' parameter to that value's IsText member.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsTextResolver
    Inherits AbstractExcelResolver

    Public Class action_worksheetfunction_istext
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any other subject type is declined, which leaves the accessor for other resolvers.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _res = accessor.prev.result.Obj
            ' Only param1 is read, which matches the one Arg1 entry in the metadata.
            Dim _p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim _retval = _res.IsText(_p1)
            ' The boolean result replaces the chain's current value, and the accessor is flagged
            ' as resolved.
            accessor.result = BooleanType.Result(_retval)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As ElementResolverAction
        Dim p As ElementResolverParameter

        a = New action_worksheetfunction_istext(0)

        ' The parameter is declared as ObjectType, so the metadata allows any script value, not
        ' just a string, as Arg1.
        p = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.istext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "istext"
        End Get
    End Property

End Class
