' Lets a script call Modify on three kinds of Excel object: condition values, format conditions
' and validations. Each nested action checks that the previous accessor's result carries its
' subject type id. It then parses the accessor's parameters with ScriptUtils.ParseAccessorParam
' and passes them by position to Modify on the wrapped object. Afterwards the accessor's result is
' set to the previous result, so the same object flows on to the next accessor. InitializeMetadata
' builds the three actions, declares their parameters in the same order Execute passes them, and
' adds the actions to the inherited _actions list.
Imports System.ComponentModel.Composition
Imports UIAOffice.office.excel
Imports cyrevan.script.common

''' <summary>
''' The MEF export under the IElementResolver contract is what lets a composition container that
''' imports that contract discover this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ModifyResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Does no setup of its own; the actions and their parameters are built in InitializeMetadata.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Handles Modify on a condition value with one or two arguments, matching the declared newtype
    ''' and newvalue parameters.
    ''' </summary>
    Public Class action_conditionvalue_modify
        Inherits ElementResolverAction
        Sub New( attributes as ResolverActionAttributes )
            ' Registers under the action name "conditionvalue", with the condition value type as
            ' subject and EmptyType.Id as declared result, the same result ResultTypeIds reports.
            MyBase.New("conditionvalue" , attributes, ExcelConditionValueType.Id, EmptyType.Id )

        End Sub
        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type of the previous result is checked, not the parameter count. A call
            ' with a count that no Execute branch matches still passes here and is then left
            ' unresolved by Execute.
            If accessor.prev.result.TypeId = ExcelConditionValueType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches are tried in ascending order and the first whose HasNParams test holds
            ' wins. Passing only a new type, for example, should reach this branch and call
            ' Modify(newtype).
            If accessor.Has1Params Then
                Dim cv0 = accessor.prev.result.Obj
                ' Each script argument goes through ParseAccessorParam before use, so Modify
                ' receives parsed values rather than the raw accessor parameters.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                cv0.Modify(param1)

                ' The modified object itself becomes the result instead of anything Modify
                ' returns, so later accessors keep working on the same condition value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has2Params Then
                Dim cv0 = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                cv0.Modify(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            ' Reached when no branch matched. Resolved is not set here and whatever
            ' accessor.result already held is returned unchanged.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Modify on a format condition with one to six arguments, taken in the order Type,
    ''' Operator, Formula1, Formula2, String, Operator2.
    ''' </summary>
    Public Class action_formatcondition_modify
        Inherits ElementResolverAction
        Sub New( attributes as ResolverActionAttributes )
            MyBase.New("formatcondition" , attributes, ExcelFormatConditionType.Id, EmptyType.Id )

        End Sub
        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then Return True
            Return False
        End Function
        ''' <summary>
        ''' The argument count alone picks the Modify overload. For example, three script arguments
        ''' give Modify(Type, Operator, Formula1) and leave the later positions out entirely, rather
        ''' than passing them empty.
        ''' </summary>
        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim fc = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                fc.Modify(param1)

                ' Returning the previous result keeps the format condition available to any
                ' following accessor.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has2Params Then
                Dim fc = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                fc.Modify(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has3Params Then
                Dim fc = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                fc.Modify(param1, param2, param3)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has4Params Then
                Dim fc = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                fc.Modify(param1, param2, param3, param4)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has5Params Then
                Dim fc = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

                fc.Modify(param1, param2, param3, param4, param5)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has6Params Then
                Dim fc = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)

                fc.Modify(param1, param2, param3, param4, param5, param6)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            ' No branch covers a count above six or zero arguments, so those fall through here
            ' without setting resolved.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Modify on a validation with zero to five arguments, in the order Type, AlertStyle,
    ''' Operator, Formula1, Formula2. It is the only action here with a zero-argument branch.
    ''' </summary>
    Public Class action_validation_modify
        Inherits ElementResolverAction
        Sub New( attributes as ResolverActionAttributes )
            MyBase.New("validation" , attributes, ExcelValidationType.Id, EmptyType.Id )

        End Sub
        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelValidationType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With no script arguments, Modify is called with no arguments at all, and the
            ' validation still becomes the accessor's result.
            If accessor.Has0Params Then
                Dim vd = accessor.prev.result.Obj

                vd.Modify()

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has1Params Then
                Dim vd = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                vd.Modify(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has2Params Then
                Dim vd = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                vd.Modify(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has3Params Then
                Dim vd = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                vd.Modify(param1, param2, param3)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has4Params Then
                Dim vd = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                vd.Modify(param1, param2, param3, param4)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            If accessor.Has5Params Then
                Dim vd = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

                vd.Modify(param1, param2, param3, param4, param5)

                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            ' Counts above five fall through here unresolved.
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Builds the three actions, all with ResolverActionAttributes.None, and attaches their
    ''' parameters. The order of Add calls must match the positions Execute uses, because arguments
    ''' are passed by index and not by name.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_conditionvalue_modify = New action_conditionvalue_modify(ResolverActionAttributes.None)

    	' Only newtype gets a specific type, the condition value types type; newvalue is a plain
    	' ObjectType, so any parsed value is accepted.
    	Dim p_conditionvalue_modify_newtype = new ElementResolverParameter("newtype", ExcelXlConditionValueTypesType.Id, false)
        a_conditionvalue_modify.Add(p_conditionvalue_modify_newtype)
    	Dim p_conditionvalue_modify_newvalue = new ElementResolverParameter("newvalue", ObjectType.Id, false)
        a_conditionvalue_modify.Add(p_conditionvalue_modify_newvalue)
        _actions.Add(a_conditionvalue_modify)
        Dim a_formatcondition_modify = new action_formatcondition_modify(ResolverActionAttributes.None)

    	' Type is the only format-condition parameter with a specific type. The other five are
    	' ObjectType, so their values reach Modify as parsed.
    	Dim p_formatcondition_modify_type = new ElementResolverParameter("Type", ExcelXlFormatConditionTypeType.Id, false)
        a_formatcondition_modify.Add(p_formatcondition_modify_type)
    	Dim p_formatcondition_modify_operator = new ElementResolverParameter("Operator", ObjectType.Id, false)
        a_formatcondition_modify.Add(p_formatcondition_modify_operator)
    	Dim p_formatcondition_modify_formula1 = new ElementResolverParameter("Formula1", ObjectType.Id, false)
        a_formatcondition_modify.Add(p_formatcondition_modify_formula1)
    	Dim p_formatcondition_modify_formula2 = new ElementResolverParameter("Formula2", ObjectType.Id, false)
        a_formatcondition_modify.Add(p_formatcondition_modify_formula2)
    	Dim p_formatcondition_modify_string = new ElementResolverParameter("String", ObjectType.Id, false)
        a_formatcondition_modify.Add(p_formatcondition_modify_string)
    	Dim p_formatcondition_modify_operator2 = new ElementResolverParameter("Operator2", ObjectType.Id, false)
        a_formatcondition_modify.Add(p_formatcondition_modify_operator2)
        _actions.Add(a_formatcondition_modify)
        Dim a_validation_modify = new action_validation_modify(ResolverActionAttributes.None)

    	' Every validation parameter is ObjectType, so the resolver itself applies no type
    	' restriction to these arguments.
    	Dim p_validation_modify_type = new ElementResolverParameter("Type", ObjectType.Id, false)
        a_validation_modify.Add(p_validation_modify_type)
    	Dim p_validation_modify_alertstyle = new ElementResolverParameter("AlertStyle", ObjectType.Id, false)
        a_validation_modify.Add(p_validation_modify_alertstyle)
    	Dim p_validation_modify_operator = new ElementResolverParameter("Operator", ObjectType.Id, false)
        a_validation_modify.Add(p_validation_modify_operator)
    	Dim p_validation_modify_formula1 = new ElementResolverParameter("Formula1", ObjectType.Id, false)
        a_validation_modify.Add(p_validation_modify_formula1)
    	Dim p_validation_modify_formula2 = new ElementResolverParameter("Formula2", ObjectType.Id, false)
        a_validation_modify.Add(p_validation_modify_formula2)
        _actions.Add(a_validation_modify)
    End Sub

    ''' <summary>
    ''' Name shown for this resolver; it matches the Modify call the actions forward to.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Modify"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-joined list of the three subject type ids, one for each action's CanHandle
            ' check. Adding an action for a new type should add its id here too.
            Return ExcelConditionValueType.Id + "," + ExcelFormatConditionType.Id + "," + ExcelValidationType.Id 
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declares EmptyType as the result, consistent with the result type each action passes
            ' to its base constructor.
            Return EmptyType.Id 
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
    	Get
    		' Shared so the id can be read without an instance; TypeId below returns this same
    		' value.
    		Return "excel.modify"
    	End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
    	Get
    		' The instance-level TypeId simply forwards the shared Id, so both report the same
    		' value.
    		Return Id
    	End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
    	Get
    		' Key used to choose this resolver's image.
    		Return "modify"
    	End Get
    End Property


End Class
