' Exposes the Address property of Excel hyperlinks and ranges to the script engine as the resolver
' "excel.address", registered through a MEF export as an IElementResolver. InitializeMetadata
' registers two actions, one for each subject type. Each action's CanHandle picks the action by
' the type id of the previous accessor result, so a hyperlink subject reaches the hyperlink action
' and a range subject reaches the range action. The hyperlink action can both read and assign
' Address. The range action only reads it, forwarding up to five parsed arguments and wrapping the
' returned value as a string.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AddressResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The hyperlink action declares no parameters, and its Execute never reads param1 through
        ' param5.
        Dim action1 = New action_hyperlink_address(Nothing)
        _actions.Add(action1)

        ' Range parameters are declared in the same order that Execute reads them, from param1 to
        ' param5; keep the two in step when changing either one.
        Dim action2 = New action_range_address(Nothing)
        Dim paramRowAbsolute = New ElementResolverParameter("RowAbsolute", ObjectType.Id, False)
        action2.Add(paramRowAbsolute)
        Dim paramColumnAbsolute = New ElementResolverParameter("ColumnAbsolute", ObjectType.Id, False)
        action2.Add(paramColumnAbsolute)
        Dim paramReferenceStyle = New ElementResolverParameter("ReferenceStyle", ExcelXlReferenceStyleType.Id, False)
        action2.Add(paramReferenceStyle)
        Dim paramExternal = New ElementResolverParameter("External", ObjectType.Id, False)
        action2.Add(paramExternal)
        Dim paramRelativeTo = New ElementResolverParameter("RelativeTo", ObjectType.Id, False)
        action2.Add(paramRelativeTo)
        _actions.Add(action2)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Address"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists both subject type ids, joined by a comma, matching the two actions registered
            ' in InitializeMetadata.
            Return ExcelHyperlinkType.Id & "," & ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the resolver id can be referred to without an instance; TypeId returns this same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.address"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "address"
        End Get
    End Property


    Public Class action_hyperlink_address
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only hyperlink subjects; a range subject is rejected here and is handled by
        ''' action_range_address instead.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope1 As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope1 As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment, the string form of the script value is passed through
            ' ScriptUtils.UndoubleQuotes before it is written to Address. The accessor's result is
            ' then set to the previous result, which is the hyperlink itself rather than a string.
            ' As a result, the expression still evaluates to the hyperlink after an assignment.
            If accessor.isSettingValue Then
                Dim value1 = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj1 = accessor.prev.result.Obj
                obj1.Address = value1
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The read path returns the hyperlink's Address wrapped as a StringType result.
                Dim obj1 = accessor.prev.result.Obj
                Dim ret1 = obj1.Address
                accessor.result = StringType.Result(ret1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_range_address
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only subjects whose previous result carries the range type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope1 As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope1 As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This action has no isSettingValue branch, so an accessor that is setting a value
            ' still takes one of these read branches, chosen by its argument count. For example,
            ' three arguments select the Has3Params branch, which passes rowAbsolute,
            ' columnAbsolute and referenceStyle from param1 to param3 and omits External and
            ' RelativeTo.
            If accessor.Has0Params Then
                Dim obj1 = accessor.prev.result.Obj
                Dim ret1 = obj1.Address
                ' The returned address is wrapped as a StringType result, matching the result type
                ' id given to this action's base constructor.
                accessor.result = StringType.Result(ret1)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj2 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret2 = obj2.Address(rowAbsolute)
                accessor.result = StringType.Result(ret2)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj3 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim columnAbsolute = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret3 = obj3.Address(rowAbsolute, columnAbsolute)
                accessor.result = StringType.Result(ret3)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj4 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim columnAbsolute = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim referenceStyle = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret4 = obj4.Address(rowAbsolute, columnAbsolute, referenceStyle)
                accessor.result = StringType.Result(ret4)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj5 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim columnAbsolute = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim referenceStyle = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim external = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret5 = obj5.Address(rowAbsolute, columnAbsolute, referenceStyle, external)
                accessor.result = StringType.Result(ret5)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj6 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim columnAbsolute = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim referenceStyle = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim external = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim relativeTo = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ret6 = obj6.Address(rowAbsolute, columnAbsolute, referenceStyle, external, relativeTo)
                accessor.result = StringType.Result(ret6)
                accessor.resolved = True
            End If
            ' If none of the HasNParams checks is true, no branch sets resolved, and the
            ' accessor's earlier result is returned as it was.
            Return accessor.result
        End Function
    End Class
End Class
