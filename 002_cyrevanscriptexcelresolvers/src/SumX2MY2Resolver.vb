' Exposes Excel's SumX2MY2 worksheet function to the script engine as a resolver that MEF
' discovers through its IElementResolver export. InitializeMetadata registers one action with two
' object-typed arguments. The engine asks that action's CanHandle whether the previous element in
' the chain is a worksheet-function object. If so, Execute calls SumX2MY2 on that object by late
' binding and stores the value on the accessor as a double. The resolver keeps no state beyond the
' action list filled here.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class SumX2MY2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "worksheetfunction-sumx2my2"
        ' Parameters are added in positional order, so Arg1 and Arg2 map to the first and second
        ' values passed to SumX2MY2 in Execute.
        Dim action_worksheetfunction_sumx2my2 As New action_worksheetfunction_sumx2my2(0)
        Dim param1_worksheetfunction_sumx2my2 = New ElementResolverParameter("Arg1", cyrevan.script.common.ObjectType.Id, False)
        action_worksheetfunction_sumx2my2.Add(param1_worksheetfunction_sumx2my2)
        Dim param2_worksheetfunction_sumx2my2 = New ElementResolverParameter("Arg2", cyrevan.script.common.ObjectType.Id, False)
        action_worksheetfunction_sumx2my2.Add(param2_worksheetfunction_sumx2my2)
        _actions.Add(action_worksheetfunction_sumx2my2)
#End Region

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SumX2MY2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the identifier can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sumx2my2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sumx2my2"
        End Get
    End Property

    Public Class action_worksheetfunction_sumx2my2
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching looks only at the previous result's type id. Argument contents are not
            ' checked, so unsuitable arrays surface only when Execute calls into Excel.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As common.ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj

            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' subject is typed Object, so this call is late bound and resolved at run time. Excel
            ' sums x² − y² over paired elements, for example {2,3} and {1,1} give (4−1)+(9−1) =
            ' 11.
            Dim result As Object = subject.SumX2MY2(param1, param2)

            accessor.result = cyrevan.script.common.DoubleType.Result(result)
            ' Flagging the accessor as resolved and returning the same wrapped value lets the
            ' engine continue the chain from this double.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
