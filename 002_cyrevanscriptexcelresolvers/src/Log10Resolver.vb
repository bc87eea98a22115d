' Exposes the worksheet function's Log10 member to scripts as an exportable resolver.
' InitializeMetadata registers one action that declares a single Double argument. At run time
' CanHandle accepts that action only when the preceding element resolved to a worksheet-function
' object. Execute then parses the argument, calls Log10 on that object through late binding, and
' stores the return value on the accessor wrapped as a Double. The accessor is the shared state:
' its prev.result supplies the target, and its result and resolved fields carry the outcome
' onward.
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute from System.ComponentModel.Composition publishes the class under the
''' IElementResolver contract, so a composition container that imports that contract can find it
''' without a direct reference.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class Log10Resolver
    Inherits AbstractExcelResolver

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.log10"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheetfunction_log10 = New action_worksheetfunction_log10(Nothing)

        Dim param1 As cyrevan.script.common.ElementResolverParameter = New cyrevan.script.common.ElementResolverParameter("Arg1", cyrevan.script.common.DoubleType.Id, False)
        action.Add(param1)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Log10"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return cyrevan.script.excel.ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "log10"
        End Get
    End Property

    Class action_worksheetfunction_log10
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, cyrevan.script.excel.ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = cyrevan.script.excel.ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            ' Execute relies on CanHandle having confirmed that the previous result is a worksheet
            ' function, because target is typed Object and Log10 is looked up by name only when
            ' the call runs.
            Dim target As Object = accessor.prev.result.Obj

            Dim p1 As Object = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result As Object = target.Log10(p1)
            accessor.result = cyrevan.script.common.DoubleType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
