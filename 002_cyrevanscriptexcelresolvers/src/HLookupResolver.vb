' Exposes a worksheet function's HLookup call to the script engine as a resolver that MEF
' discovers through its export. InitializeMetadata registers one action with four declared
' parameters. CanHandle accepts a step whose previous result has the Excel worksheet-function type
' id. Execute then makes a late-bound HLookup call on the wrapped object with three or four parsed
' arguments. The return value is wrapped as a generic object result, stored on the accessor and
' returned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can pick it up without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
    Public Class HLookupResolver
        Inherits AbstractExcelResolver

        Public Sub New()

        End Sub

        ''' <summary>
        ''' All four arguments are declared here, although Execute also accepts a call with only
        ''' three; each parameter is declared with the generic object type id.
        ''' </summary>
        Protected Overrides Sub InitializeMetadata()
            Dim __action_worksheetfunction_hlookup As New action_worksheetfunction_hlookup(ResolverActionAttributes.None)
            Dim __action_worksheetfunction_hlookup_param_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
            __action_worksheetfunction_hlookup.Add(__action_worksheetfunction_hlookup_param_Arg1)

            Dim __action_worksheetfunction_hlookup_param_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
            __action_worksheetfunction_hlookup.Add(__action_worksheetfunction_hlookup_param_Arg2)

            Dim __action_worksheetfunction_hlookup_param_Arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
            __action_worksheetfunction_hlookup.Add(__action_worksheetfunction_hlookup_param_Arg3)

            Dim __action_worksheetfunction_hlookup_param_Arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
            __action_worksheetfunction_hlookup.Add(__action_worksheetfunction_hlookup_param_Arg4)

            ' The action is offered only after it is added to the inherited _actions collection.
            _actions.Add(__action_worksheetfunction_hlookup)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "HLookup"
            End Get
        End Property

        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelWorksheetFunctionType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return ObjectType.Id
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.hlookup"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property ImageKeys() As String
            Get
                Return "hlookup"
            End Get
        End Property

        Public Class action_worksheetfunction_hlookup
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Matching uses only the previous element's result type id, so the action runs on
                ' whatever object that earlier step produced.
                If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' The three-argument form is tested first. With any other count neither branch
                ' runs, resolved is not set here, and the existing accessor.result is returned
                ' unchanged.
                If accessor.Has3Params Then
                    Dim objWorksheetFunction As Object = accessor.prev.result.Obj
                    ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam, so
                    ' HLookup receives parsed values rather than the accessor's parameter objects.
                    Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                    ' objWorksheetFunction is typed Object, so HLookup is bound by name and
                    ' argument count at run time rather than checked at compile time.
                    Dim rAct_ As Object = objWorksheetFunction.HLookup(Arg1, Arg2, Arg3)
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                ElseIf accessor.Has4Params Then
                    Dim am_objWorksheetFunction As Object = accessor.prev.result.Obj
                    Dim am_Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim am_Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim am_Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim am_Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                    Dim rAct_ As Object = am_objWorksheetFunction.HLookup(am_Arg1, am_Arg2, am_Arg3, am_Arg4)
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

    End Class
