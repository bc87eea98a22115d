' Exposes the Xnpv worksheet function to scripts. The resolver's single action accepts only a
' previous result typed as the worksheet-function object. It parses two parameters, calls Xnpv on
' that object by late binding, and returns the value wrapped as a DoubleType result after marking
' the accessor resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XnpvResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_xnpv(ResolverActionAttributes.None)

        ' Arg1 and Arg2 are declared as ObjectType, so the declaration itself sets no type limit
        ' on them. Execute reads them as param1 and param2 in this order.
        Dim p1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(p1)
        Dim p2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p2)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Xnpv"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xnpv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xnpv"
        End Get
    End Property

    Public Class action_worksheetfunction_xnpv
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action ties the worksheet-function subject type to the double result type,
            ' matching the resolver's declared ids.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Unlike the other actions in this group, Execute does not branch on the parameter
            ' count: it always reads param1 and param2 and calls the two-argument form.
            Dim item As Object = accessor.prev.result.Obj
            Dim prm1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim prm2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim res As Object = item.Xnpv(prm1, prm2)
            ' The late-bound return value is passed to DoubleType.Result without conversion here,
            ' and it is tagged with the DoubleType.Id declared as ResultTypeIds.
            accessor.result = DoubleType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
