' Makes seven Excel members available to the script engine as resolvers. They are Help on the
' application; Hex2Bin, Hex2Dec and Hex2Oct on the worksheet-function object; HiddenFields on
' pivot tables; and HiddenItems and HiddenItemsList on pivot fields. Each resolver class describes
' itself through its name, subject type, result type, id and image key, and its InitializeMetadata
' registers one nested action with that action's parameter list. When a script runs, the action's
' CanHandle accepts an accessor only if the previous step's result has the subject type id.
' Execute then takes that result's object, parses the accessor's parameters, makes a late-bound
' member call and stores the wrapped return value on the accessor, marking it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets a MEF container find this class under the IElementResolver contract;
''' every resolver class here carries the same attribute.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class HelpResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers this resolver's only action. It is built with Nothing for its attributes, and
    ''' HelpFile and HelpContextID are declared in the same order that Execute reads them, as param1
    ''' and param2, before the action goes into the inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim theFunction As action_application_help = New action_application_help(Nothing)

        Dim param_0 As ElementResolverParameter
        param_0 = New ElementResolverParameter("HelpFile", ObjectType.Id, False)
        theFunction.Add(param_0)

        Dim param_1 As ElementResolverParameter
        param_1 = New ElementResolverParameter("HelpContextID", ObjectType.Id, False)
        theFunction.Add(param_1)

        Me._actions.Add(theFunction)
    End Sub

    ''' <summary>
    ''' The member name as scripts write it; it matches the method that Execute calls on the Excel
    ''' object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Help"
        End Get
    End Property

    ''' <summary>
    ''' The type id the previous step's result must carry; the nested action repeats it in its
    ''' constructor and checks it in CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    ''' <summary>
    ''' EmptyType because Help returns nothing useful; Execute hands back the previous result
    ''' instead of a new value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so that other code can refer to this resolver's id without an instance; TypeId
    ''' returns the same value, so the two cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.help"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The image key for this resolver, given as a lower-case form of the member name, as in every
    ''' resolver here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "help"
        End Get
    End Property

    ''' <summary>
    ''' The single action behind HelpResolver; it holds the parameter list added in
    ''' InitializeMetadata and performs the late-bound call.
    ''' </summary>
    Public Class action_application_help
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the subject label "application" and the same subject and result type ids that
            ' the outer class reports. Changing one side without the other would make the metadata
            ' disagree with what Execute actually does.
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only if the previous step produced an Excel application; the test
        ''' is an exact match on the type id string.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Chooses the call by the number of parameters the accessor carries, and the first
        ''' matching branch wins. With three or more parameters no branch runs, so accessor.result
        ''' keeps whatever it held before, resolved is left unset, and that value is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With no parameters Help is called bare. ao_nv is typed Object, so the call is bound
            ' only at run time, and a missing member fails there rather than at compile time.
            If accessor.Has0Params Then
                '--arguments
                '--accessor
                Dim ao_nv As Object = accessor.prev.result.Obj
                '--call function
                ao_nv.Help()
                '--handle result
                accessor.result = accessor.prev.result
                ' The result is the previous step's own result, so a following step still works on
                ' the application object.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                '--arguments
                Dim ao As Object = accessor.prev.result.Obj
                ' Each raw parameter goes through ScriptUtils.ParseAccessorParam before it reaches
                ' Excel, so the member receives the parsed value and not the accessor's parameter
                ' object.
                Dim HelpFile As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                '--accessor
                Dim ao_nv As Object = ao
                '--call function
                ao_nv.Help(HelpFile)
                '--handle result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                '--arguments
                Dim ao As Object = accessor.prev.result.Obj
                ' Two parameters map by position: param1 becomes HelpFile and param2 becomes
                ' HelpContextID, matching the order declared in InitializeMetadata.
                Dim HelpFile As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim HelpContextID As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                '--accessor
                Dim ao_nv As Object = ao
                '--call function
                ao_nv.Help(HelpFile, HelpContextID)
                '--handle result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' Returns the same object that was stored on the accessor, so callers can use either
            ' the return value or accessor.result.
            Return accessor.result
        End Function

    End Class


End Class

<Export(GetType(IElementResolver))> _
Public Class Hex2BinResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Declares Arg1 and Arg2 in the order that Execute passes them to Hex2Bin.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim theFunction As action_worksheetfunction_hex2bin = New action_worksheetfunction_hex2bin(Nothing)

        Dim param_0 As ElementResolverParameter
        param_0 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        theFunction.Add(param_0)

        Dim param_1 As ElementResolverParameter
        param_1 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        theFunction.Add(param_1)

        Me._actions.Add(theFunction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Hex2Bin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Hex2Bin is reached through the worksheet-function object, not through the
            ' application, so this subject id differs from HelpResolver's.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declares a string result, which Execute enforces by converting the return value with
            ' CStr.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hex2bin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hex2bin"
        End Get
    End Property

    Public Class action_worksheetfunction_hex2bin
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The "worksheetfunction" label and both type ids must stay in step with
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Requires the previous result to be the worksheet-function object; any other type id
            ' makes this action decline the accessor.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Handles only one or two parameters. A zero-parameter accessor matches no branch, leaves
        ''' resolved unset and returns the unchanged accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                '--arguments
                Dim ao As Object = accessor.prev.result.Obj
                ' The parsed argument goes straight into the late-bound call; this code does no
                ' range or format check on it.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                '--accessor
                Dim ao_nv As Object = ao
                '--call function
                Dim ret As Object = ao_nv.Hex2Bin(Arg1)
                '--handle result
                accessor.result = StringType.Result(CStr(ret))
                ' CStr turns whatever Hex2Bin returns into a String before StringType.Result wraps
                ' it, so the stored result always carries the string type id.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                '--arguments
                Dim ao As Object = accessor.prev.result.Obj
                ' The second argument is passed as Hex2Bin's second positional argument, in the
                ' same order as its declaration.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                '--accessor
                Dim ao_nv As Object = ao
                '--call function
                Dim ret As Object = ao_nv.Hex2Bin(Arg1, Arg2)
                '--handle result
                accessor.result = StringType.Result(CStr(ret))
                ' Unlike Help, this branch stores a new string result, so any following step works
                ' on that text and not on the worksheet-function object.
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class Hex2DecResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only Arg1 is declared, which matches the single-argument call in Execute.
        Dim theFunction As action_worksheetfunction_hex2dec = New action_worksheetfunction_hex2dec(Nothing)

        Dim param_0 As ElementResolverParameter
        param_0 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        theFunction.Add(param_0)

        Me._actions.Add(theFunction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Hex2Dec"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares its subject type with Hex2Bin and Hex2Oct; only the member called differs.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declared as a string even if Excel returns a number, because Execute converts the
            ' return value with CStr.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hex2dec"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hex2dec"
        End Get
    End Property

    Public Class action_worksheetfunction_hex2dec
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Uses the same subject label and type ids as the other worksheet-function actions
            ' here.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose type id is the worksheet-function type.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Has no parameter-count check. param1 is always read and the accessor is always marked
        ''' resolved, so an accessor whose param1 cannot be parsed fails inside ParseAccessorParam
        ''' or the call rather than falling through.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            '--arguments
            Dim ao As Object = accessor.prev.result.Obj
            ' The parsed first parameter is the only argument passed to Hex2Dec.
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            '--accessor
            Dim ao_nv As Object = ao
            '--call function
            Dim ret As Object = ao_nv.Hex2Dec(Arg1)
            '--handle result
            accessor.result = StringType.Result(CStr(ret))
            ' If Hex2Dec returns the number 255, CStr turns it into the text "255" before it is
            ' wrapped as a string result.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class Hex2OctResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Declares Arg1 and Arg2 in the order that Execute passes them to Hex2Oct.
        Dim theFunction As action_worksheetfunction_hex2oct = New action_worksheetfunction_hex2oct(Nothing)

        Dim param_0 As ElementResolverParameter
        param_0 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        theFunction.Add(param_0)

        Dim param_1 As ElementResolverParameter
        param_1 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        theFunction.Add(param_1)

        Me._actions.Add(theFunction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Hex2Oct"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The worksheet-function subject again; CanHandle below checks the same id.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A string result, enforced by the CStr conversion in both branches of Execute.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hex2oct"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hex2oct"
        End Get
    End Property

    Public Class action_worksheetfunction_hex2oct
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The constructor arguments mirror the outer class's metadata, as in the Hex2Bin
            ' action.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines any previous result that is not the worksheet-function object.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' One or two parameters select the call form; any other count leaves the accessor
            ' unresolved and returns its unchanged result.
            If accessor.Has1Params Then
                '--arguments
                Dim ao As Object = accessor.prev.result.Obj
                ' The argument is parsed before the late-bound call, as in every resolver in this
                ' file.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                '--accessor
                Dim ao_nv As Object = ao
                '--call function
                Dim ret As Object = ao_nv.Hex2Oct(Arg1)
                '--handle result
                accessor.result = StringType.Result(CStr(ret))
                ' The return value is converted with CStr and wrapped as a string result,
                ' replacing the worksheet-function object as the current value.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                '--arguments
                Dim ao As Object = accessor.prev.result.Obj
                ' param1 and param2 become Hex2Oct's first and second arguments, in declaration
                ' order.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                '--accessor
                Dim ao_nv As Object = ao
                '--call function
                Dim ret As Object = ao_nv.Hex2Oct(Arg1, Arg2)
                '--handle result
                accessor.result = StringType.Result(CStr(ret))
                ' Marks the accessor as handled only after the result has been stored.
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


End Class


<Export(GetType(IElementResolver))> _
Public Class HiddenFieldsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Declares the Index parameter used by the one-parameter form of Execute; the
        ' zero-parameter form needs no declaration.
        Dim theFunction As action_pivottable_hiddenfields = New action_pivottable_hiddenfields(Nothing)

        Dim param_0 As ElementResolverParameter
        param_0 = New ElementResolverParameter("Index", ObjectType.Id, False)
        theFunction.Add(param_0)

        Me._actions.Add(theFunction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HiddenFields"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The previous result must be a pivot table for this action to apply.
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Uses the generic object type because HiddenFields can return either a whole
            ' collection or a single field, and the code does not tell these apart.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hiddenfields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hiddenfields"
        End Get
    End Property

    Public Class action_pivottable_hiddenfields
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The "pivottable" subject label and both type ids repeat the outer class's metadata.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a pivot-table result is accepted; the comparison is on the type id alone.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' With zero parameters it reads HiddenFields as a property; with one it indexes it. Other
        ''' counts match no branch and leave the accessor unresolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The bare property read returns the whole hidden-fields object, wrapped as a generic
            ' object result.
            If accessor.Has0Params Then
                '--arguments
                '--accessor
                Dim ao_refs As Object = accessor.prev.result.Obj
                '--call function
                Dim ret As Object = ao_refs.HiddenFields
                '--handle result
                accessor.result = ObjectType.Result(ret)
                ' Marks the accessor as handled; the wrapped object becomes the current value for
                ' the next step.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                '--arguments
                Dim ao As Object = accessor.prev.result.Obj
                ' The parsed Index is passed as the argument to HiddenFields, so its meaning and
                ' valid range are whatever that member accepts.
                Dim Index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                '--accessor
                Dim ao_refs As Object = ao
                '--call function
                Dim ret As Object = ao_refs.HiddenFields(Index)
                '--handle result
                accessor.result = ObjectType.Result(ret)
                ' As with the zero-parameter form, the returned object replaces the pivot table as
                ' the current result.
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


End Class


<Export(GetType(IElementResolver))> _
Public Class HiddenItemsListResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Declares no parameters because HiddenItemsList is treated as a property that can be read
        ' or assigned.
        Dim theProperty As action_pivotfield_hiddenitemslist = New action_pivotfield_hiddenitemslist(Nothing)

        Me._actions.Add(theProperty)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HiddenItemsList"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The previous result must be a pivot field, the same subject as HiddenItemsResolver.
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Reads are wrapped as a generic object result; assignments return the pivot field
            ' itself, as Execute shows.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hiddenitemslist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hiddenitemslist"
        End Get
    End Property

    Public Class action_pivotfield_hiddenitemslist
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The "pivotfield" label and both type ids mirror SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose type id is the pivot-field type.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue chooses between assignment and reading. When assigning, the incoming
            ' value is converted with CStr and passed through ScriptUtils.UndoubleQuotes before it
            ' is stored on the field.
            If accessor.isSettingValue Then
                '--arguments
                Dim obj As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                '--accessor
                Dim ao_ref As Object = accessor.prev.result.Obj
                '--call function
                ao_ref.HiddenItemsList = obj
                '--handle result
                accessor.result = accessor.prev.result
                ' After an assignment the current result stays the pivot field, not the assigned
                ' text, so a following step keeps working on the field.
                accessor.resolved = True
            Else
                '--get property
                '--accessor
                Dim ao_ref As Object = accessor.prev.result.Obj
                '--call get property
                Dim ret As Object = ao_ref.HiddenItemsList
                '--handle result
                accessor.result = ObjectType.Result(ret)
                ' A read wraps whatever HiddenItemsList returns as a generic object result,
                ' without any conversion.
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


End Class


<Export(GetType(IElementResolver))> _
Public Class HiddenItemsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Declares the Index parameter for the one-parameter form; the bare form needs none.
        Dim theFunction As action_pivotfield_hiddenitems = New action_pivotfield_hiddenitems(Nothing)

        Dim param_0 As ElementResolverParameter
        param_0 = New ElementResolverParameter("Index", ObjectType.Id, False)
        theFunction.Add(param_0)

        Me._actions.Add(theFunction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HiddenItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Needs a pivot field as the previous result, like HiddenItemsList.
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A generic object result, because the value may be the whole hidden-items object or
            ' one item selected by Index.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hiddenitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hiddenitems"
        End Get
    End Property

    Public Class action_pivotfield_hiddenitems
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The constructor arguments match the outer class's metadata, as in the
            ' HiddenItemsList action.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines any previous result that is not a pivot field.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Zero parameters read the property; one parameter indexes it. Two or more match no branch
        ''' and return the accessor's unchanged result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The bare read returns the field's hidden-items object as a generic object result.
            If accessor.Has0Params Then
                '--arguments
                '--accessor
                Dim ao_refs As Object = accessor.prev.result.Obj
                '--call function
                Dim ret As Object = ao_refs.HiddenItems
                '--handle result
                accessor.result = ObjectType.Result(ret)
                ' Marks the accessor as handled once the wrapped object has been stored.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                '--arguments
                Dim ao As Object = accessor.prev.result.Obj
                ' The parsed Index goes straight to HiddenItems with no local check, so
                ' out-of-range values fail inside that member.
                Dim Index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                '--accessor
                Dim ao_refs As Object = ao
                '--call function
                Dim ret As Object = ao_refs.HiddenItems(Index)
                '--handle result
                accessor.result = ObjectType.Result(ret)
                ' The selected item replaces the pivot field as the current result for any
                ' following step.
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


End Class
