' Exposes an Excel range's AddressLocal property to the script engine as the resolver
' "excel.addresslocal", registered through a MEF export as an IElementResolver. InitializeMetadata
' builds a single range action and declares its five parameters in positional order. The action's
' CanHandle accepts only when the previous element in the accessor chain produced an
' ExcelRangeType result. Execute then takes that result's object, forwards zero to five parsed
' arguments to AddressLocal, and wraps the returned value as a StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AddressLocalResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' The order of these Add calls must match Execute, which reads the first declared parameter
    ''' from param1, the second from param2, and so on. Reordering them would change which metadata
    ''' describes which argument, while the call itself stays the same. ReferenceStyle is the only
    ''' parameter typed ExcelXlReferenceStyleType; the others use ObjectType.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The action is created with Nothing for its attributes and only becomes part of this
        ' resolver once it is added to _actions at the end.
        Dim action = New action_range_addresslocal(Nothing)
        Dim paramRowAbsolute = New ElementResolverParameter("RowAbsolute", ObjectType.Id, False)
        action.Add(paramRowAbsolute)
        Dim paramColumnAbsolute = New ElementResolverParameter("ColumnAbsolute", ObjectType.Id, False)
        action.Add(paramColumnAbsolute)
        Dim paramReferenceStyle = New ElementResolverParameter("ReferenceStyle", ExcelXlReferenceStyleType.Id, False)
        action.Add(paramReferenceStyle)
        Dim paramExternal = New ElementResolverParameter("External", ObjectType.Id, False)
        action.Add(paramExternal)
        Dim paramRelativeTo = New ElementResolverParameter("RelativeTo", ObjectType.Id, False)
        action.Add(paramRelativeTo)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddressLocal"
        End Get
    End Property

    ''' <summary>
    ''' The subject and result type ids here repeat the ids given to the action's base constructor,
    ''' so the resolver-level metadata and its single action agree.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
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
            Return "excel.addresslocal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addresslocal"
        End Get
    End Property

    Public Class action_range_addresslocal
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Only the type id of the previous result is checked, and the arguments are not inspected,
        ''' so every argument count passes here and is sorted out in Execute.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope1 As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope1 As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Exactly one branch runs, chosen by argument count. For example, a call with two
            ' arguments takes the Has2Params branch: param1 becomes rowAbsolute and param2 becomes
            ' columnAbsolute, and ReferenceStyle, External and RelativeTo are not passed at all.
            ' If none of the checks is true, resolved is not set here and the existing
            ' accessor.result is returned unchanged.
            If accessor.Has0Params Then
                Dim obj1 = accessor.prev.result.Obj
                Dim ret1 = obj1.AddressLocal
                ' The raw return value is wrapped as a StringType result, so the next element in
                ' the chain sees a string type id.
                accessor.result = StringType.Result(ret1)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj2 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret2 = obj2.AddressLocal(rowAbsolute)
                accessor.result = StringType.Result(ret2)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj3 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim columnAbsolute = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret3 = obj3.AddressLocal(rowAbsolute, columnAbsolute)
                accessor.result = StringType.Result(ret3)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj4 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim columnAbsolute = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim referenceStyle = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret4 = obj4.AddressLocal(rowAbsolute, columnAbsolute, referenceStyle)
                accessor.result = StringType.Result(ret4)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj5 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim columnAbsolute = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim referenceStyle = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim external = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret5 = obj5.AddressLocal(rowAbsolute, columnAbsolute, referenceStyle, external)
                accessor.result = StringType.Result(ret5)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj6 = accessor.prev.result.Obj
                Dim rowAbsolute = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim columnAbsolute = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim referenceStyle = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim external = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim relativeTo = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ret6 = obj6.AddressLocal(rowAbsolute, columnAbsolute, referenceStyle, external, relativeTo)
                accessor.result = StringType.Result(ret6)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
